' Drives Form1 as a user does: drops on Label7 through its protected OnDragEnter/OnDragDrop and
' clicks the buttons and menu items. Button2 calls Application.Exit, so nothing runs in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for every test, so each test gets its own Form1 and its own temp
''' folder, and Dispose removes both afterwards.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly Form As New Form1()
    ''' <summary>
    ''' The exports write beside the dropped sms.xml, so they land in this random folder and never
    ''' collide between tests.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ' Received in the 7th Persian month (+3:30) and sent in the 6th (+4:30), both shifted past
    ' midnight. Names, addresses and bodies hold XML entities, one of them escaping an entity's text.
    Private Const Backup As String = "<?xml version='1.0' encoding='UTF-8' standalone='yes' ?>" & vbLf &
        "<smses count=""2"">" & vbLf &
        "  <sms protocol=""0"" address=""M&amp;S"" date=""1600808400000"" type=""1"" body=""Salam&#10;&quot;khobi?&quot; &lt;3 &amp;lt;3"" readable_date=""Sep 23, 2020"" contact_name=""Ali &amp; Sara"" />" & vbLf &
        "  <sms protocol=""0"" address=""+989351112222"" date=""1600632000000"" type=""2"" body=""سلام کیه"" readable_date=""Sep 21, 2020"" contact_name=""رضا"" />" & vbLf &
        "</smses>"

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' The form is shown so that the Visible checks on ContextMenuStrip1 reflect a real shown
        ' state.
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        ' The delete is recursive, so it also removes the .doc, .csv and .txt files the exports
        ' left next to sms.xml.
        Directory.Delete(Folder, True)
    End Sub

    Private Function Ctl(name As String) As Object
        ' Find searches child controls too and returns the first match; an unknown name throws
        ' IndexOutOfRangeException. Callers assign the Object to typed locals through late
        ' binding.
        Return Form.Controls.Find(name, True)(0)
    End Function

    ' Writes the backup as <folder>/sms.xml and names it the Windows way, <folder>\sms.xml.
    Private Function Write(xml As String) As String
        File.WriteAllText(Path.Combine(Folder, "sms.xml"), xml)
        ' The name is built with a backslash rather than Path.Combine, because the theory below
        ' expects a "/sms.xml" drop to end in the "[\]" error.
        Return Folder & "\sms.xml"
    End Function

    Private Function Raise(handler As String, data As DataObject) As DragEventArgs
        Dim e As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        ' OnDragEnter and OnDragDrop are protected, so reflection calls them on Label7; that
        ' raises Label7's events and runs the form's handlers. The args come back so callers can
        ' read the Effect the handler set.
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl("Label7"), {e})
        Return e
    End Function

    Private Sub Drop(filename As String)
        Dim data As New DataObject()
        ' FileDrop data holds an array of paths; a drop of a single file is an array of one.
        data.SetData(DataFormats.FileDrop, {filename})
        Raise("OnDragDrop", data)
    End Sub

    Private Function Export(item As String, extension As String) As String
        Drop(Write(Backup))
        Form.ContextMenuStrip1.Items(item).PerformClick()
        ' The exported file takes the xml's base name plus the extension, in the same folder.
        Return File.ReadAllText(Path.Combine(Folder, "sms" & extension))
    End Function

    <Fact>
    Public Sub DropFillsGridWithOffsetTimes()
        ' Dates are Unix milliseconds. 1600808400000 is 2020-09-22 21:00 UTC; adding +3:30 gives
        ' 0:30 on 2020-09-23, Persian 1399/7/2. 1600632000000 is 20:00 UTC on 2020-09-20; adding
        ' +4:30 gives 0:30 on 2020-09-21.
        Drop(Write(Backup))
        Dim grid As DataGridView = Ctl("DataGridView1")
        Dim cells = Function(row As Integer) grid.Rows(row).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
        ' Entities are decoded once: &#10; becomes CRLF, and &amp;lt; stays as the literal text
        ' &lt;. The "+" is dropped from the number in the second row.
        Assert.Equal({"دريافتي", "Ali & Sara", "M&S", "چهارشنبه 1399/7/2", "0:30 - 2020/09/23", "0:30", "Salam" & vbCrLf & """khobi?"" <3 &lt;3"}, cells(0))
        Assert.Equal({"ارسالي", "رضا", "989351112222", "دوشنبه 1399/6/31", "0:30 - 2020/09/21", "0:30", "سلام کیه"}, cells(1))
        Assert.Equal(2, grid.Rows.Count)
        Assert.Equal("تعداد پيامک" & ChrW(&H200C) & "ها: 2 عدد", Ctl("Label9").Text)
        Assert.True(Ctl("Button1").Enabled)
    End Sub

    <Fact>
    Public Sub DragEnterCopiesFilesOnly()
        Dim files As New DataObject()
        files.SetData(DataFormats.FileDrop, {"C:\a\sms.xml"})
        Assert.Equal(DragDropEffects.Copy, Raise("OnDragEnter", files).Effect)
        Assert.Equal(DragDropEffects.None, Raise("OnDragEnter", New DataObject(DataFormats.Text, "sms")).Effect)
    End Sub

    <Fact>
    Public Sub WordExportWritesDocBesideXml()
        Dim doc = Export("WordToolStripMenuItem", ".doc")
        ' Before decoding, the body is HTML-escaped again. After decoding, received rows are red
        ' and sent rows are green, with dates written day/month/year.
        Assert.Contains("Salam<br>&quot;khobi?&quot; &lt;3 &amp;lt;3</p>", doc)
        doc = System.Net.WebUtility.HtmlDecode(doc)
        Assert.Contains("<p style=""color:red;"">در روز چهارشنبه 2/7/1399 ساعت 0:30 (23/09/2020 - 0:30) از طرف Ali & Sara (M&S) دريافت شد:</p>", doc)
        Assert.Contains("<p style=""color:green;"">در روز دوشنبه 31/6/1399 ساعت 0:30 (21/09/2020 - 0:30) براي رضا (989351112222) ارسال شد:</p>", doc)
    End Sub

    <Fact>
    Public Sub CsvExportQuotesFieldsAndUsesArabicYehAndKaf()
        Dim z = ChrW(&H200C)
        ' Every field is quoted, with quotes doubled and a trailing ";" on each line. The number
        ' is wrapped in zero-width non-joiners, and the Persian "کیه" is written with Arabic kaf
        ' and yeh.
        Assert.Equal("وضعيت;نام;شماره;تاريخ شمسي;تاريخ ميلادي;ساعت;متن پيامک;" & vbCrLf &
            """دريافتي"";""Ali & Sara"";""" & z & "M&S" & z & """;""چهارشنبه 1399/7/2"";""0:30 - 2020/09/23"";""0:30"";""Salam" & vbCrLf & """""khobi?"""" <3 &lt;3"";" & vbCrLf &
            """ارسالي"";""رضا"";""" & z & "989351112222" & z & """;""دوشنبه 1399/6/31"";""0:30 - 2020/09/21"";""0:30"";""سلام كيه"";" & vbCrLf,
            Export("ExcelToolStripMenuItem", ".csv"))
    End Sub

    <Fact>
    Public Sub TextExportWritesFromAndToLines()
        Dim z = ChrW(&H200C)
        ' Text lines begin with "از" for received rows and "به" for sent rows, and field 4 of the
        ' record is left out.
        Assert.Equal("از Ali & Sara - " & z & "M&S" & z & " - چهارشنبه 1399/7/2 - 0:30:" & vbCrLf & "Salam" & vbCrLf & """khobi?"" <3 &lt;3" & vbCrLf &
            "به رضا - " & z & "989351112222" & z & " - دوشنبه 1399/6/31 - 0:30:" & vbCrLf & "سلام کیه" & vbCrLf,
            Export("TextToolStripMenuItem", ".txt"))
    End Sub

    <Fact>
    Public Sub SaveShowsMenuAndCancelClosesIt()
        Drop(Write(Backup))
        Ctl("Button1").PerformClick()
        Assert.True(Form.ContextMenuStrip1.Visible)
        Form.ContextMenuStrip1.Items("ToolStripMenuItem1").PerformClick()
        ' ToolStripMenuItem1 acts as Cancel and hides the menu again.
        Assert.False(Form.ContextMenuStrip1.Visible)
    End Sub

    <Fact>
    Public Sub ExitClosesForm()
        Ctl("Button2").PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub

    ' Each failing drop comes after a good one, whose messages it must clear.
    <Theory>
    <InlineData("/sms.xml", "<smses count=""1"">", "[\]")>
    <InlineData("\sms", "<smses count=""1"">", "[.]")>
    <InlineData("\sms.txt", "<smses count=""1"">", "[xml]")>
    <InlineData("\sms.xml", "<?xml?><sms date=""1"" body=""b"" />", "[count]")>
    <InlineData("\sms.xml", "<?xml?><smses count=""1"" v=""2"">", "[cnt int]")>
    <InlineData("\sms.xml", "<?xml?><smses count=""1""><sms type=""1"" body=""b"" />", "]")>
    Public Sub BadDropShowsItsErrorAndClearsMessages(name As String, xml As String, errorText As String)
        Drop(Write(Backup))
        ' Replace swaps the "\sms.xml" tail for the case's name, so a drop can carry a wrong
        ' separator, a missing extension or a wrong extension.
        Drop(Write(xml).Replace("\sms.xml", name))
        Assert.EndsWith(errorText, Ctl("Label9").Text)
        Assert.Equal(0, Ctl("DataGridView1").Rows.Count)
        ' Only a message that fails to parse leaves export enabled.
        Assert.Equal(errorText = "]", Ctl("Button1").Enabled)
    End Sub

    <Fact>
    Public Sub GetPropReadsQuotedAttributes()
        ' " readable_date" comes before " date", so the lookup must not match inside the longer
        ' attribute name. Single quotes are accepted too, and a missing attribute yields "".
        Assert.Equal("5", Form.GetProp(" readable_date=""Jan"" date=""5"" ", "date"))
        Assert.Equal("7", Form.GetProp("x date='7' ", "date"))
        Assert.Equal("", Form.GetProp(" readable_date=""Jan"" ", "date"))
    End Sub

    <Fact>
    Public Sub PreviewStopsAtTwentyButAllAreExported()
        Dim xml = "<?xml?><smses count=""21"">"
        For i = 1 To 21
            xml &= "<sms type=""1"" date=""0"" body=""b"" />"
        Next
        Drop(Write(xml))
        Form.ContextMenuStrip1.Items("TextToolStripMenuItem").PerformClick()
        Assert.Equal(20, Ctl("DataGridView1").Rows.Count)
        ' The grid preview holds 20 rows, but the text file still gets a line for each of the 21
        ' messages.
        Assert.Equal(21, File.ReadAllLines(Path.Combine(Folder, "sms.txt")).Count(Function(l) l.StartsWith("به ")))
    End Sub
End Class
