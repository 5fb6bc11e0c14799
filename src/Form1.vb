' Turns an SMS backup XML file dropped onto Label7 into a grid preview and two exports. The drop
' handler cuts the file into "<sms " pieces, reads attributes with GetProp and converts each
' timestamp to shifted Gregorian and Persian dates. It shows the first pieces in DataGridView1 and
' appends every message to OrgPayamaks and OrgPayamRev, with "$1$" between fields and "$2$" after
' each record. The Word and Excel menu items split those strings back into fields and write an
' HTML .doc or a semicolon CSV beside the dropped file, so a drop must fill the strings before
' either export has data.
Imports System.IO
Imports System.ComponentModel
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the drop handler from each dropped path that has an extension, before the extension
    ''' is checked. For "C:\b\chat.xml" the name is "chat" and the path is "C:\b\", with its
    ''' trailing backslash, so the exports write "C:\b\chat.doc" or "C:\b\chat.csv".
    ''' </summary>
    Private OrgFileName As String = ""
    Private OrgFilePath As String = ""
    ''' <summary>
    ''' Both hold records in the field order type, name, phone, Persian date, Gregorian date, time,
    ''' body. OrgPayamaks uses day-first dates and feeds the Word export; OrgPayamRev uses
    ''' year-first dates and a phone wrapped in U+200C and feeds the CSV export.
    ''' </summary>
    Private OrgPayamaks As String = ""
    Private OrgPayamRev As String = ""

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Opens the address through Process.Start, which hands it to the shell's default handler.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://garnevia.example")
    End Sub

    Private Sub Label7_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Label7.DragDrop
        ' Resets the preview, both record strings and Button1 before parsing, so a failed drop
        ' leaves no stale rows or exportable records.
        Label9.Visible = False
        DataGridView1.Rows.Clear()
        OrgPayamaks = ""
        OrgPayamRev = ""
        Button1.Enabled = False
        Cursor = Cursors.WaitCursor

        Dim Filenames As String() = e.Data.GetData(DataFormats.FileDrop)
        ' A file that parses ends the whole Sub, so any later files in the same drop are skipped.
        ' A file that fails shows its message and the loop moves on, leaving the last failure's
        ' message visible.
        For Each filename As String In Filenames
            Label9.Visible = False
            ' IndexOf must exceed 0, so only names with a backslash after the first character,
            ' such as full paths, get through.
            If filename.IndexOf("\") > 0 Then
                Dim NameAndExtension As String = Mid(filename, InStrRev(filename, "\") + 1)
                ' Rejects names with no dot or with a dot only at the start; the extension is the
                ' text after the last dot.
                If NameAndExtension.IndexOf(".") > 0 Then
                    Dim Extension As String = Mid(NameAndExtension, InStrRev(NameAndExtension, ".") + 1)
                    OrgFileName = Mid(NameAndExtension, 1, InStrRev(NameAndExtension, ".") - 1)
                    OrgFilePath = Mid(filename, 1, InStrRev(filename, "\"))
                    If LCase(Extension) = "xml" Then
                        ' The whole file is read as UTF-8 into one string.
                        Dim Content = File.ReadAllText(filename, Encoding.UTF8)

                        Dim CountTag = "<smses count="
                        ' IndexOf must exceed 0, so a file that begins exactly with the tag at
                        ' index 0 is rejected with the "[count]" message.
                        If Content.IndexOf(CountTag) > 0 Then
                            ' Takes the text between the quotes of the count attribute. For
                            ' `<smses count="12">` at position 1, the start is 15 and the length
                            ' is 18-1-13-2 = 2, giving "12". Any extra attribute before ">" lands
                            ' in CountText and makes IsNumeric fail.
                            Dim CountText As String = Mid(Content, InStr(Content, CountTag) + Len(CountTag) + 1, InStr(InStr(Content, CountTag), Content, ">") - InStr(Content, CountTag) - Len(CountTag) - 2)
                            If IsNumeric(CountText) Then
                                Try
                                    Dim Count As Integer = CountText
                                    ' The text before the first "<sms " becomes piece 0. "<smses"
                                    ' does not match, because its next character is not a space.
                                    ' Only pieces containing " body=" become messages.
                                    Dim Pieces As String() = Split(Content, "<sms ")
                                    For J = 0 To UBound(Pieces)
                                        If Pieces(J).IndexOf(" body=") > 0 Then
                                            ' A type of "1" gives the received label; any other
                                            ' value, including a missing one, gives the sent label
                                            ' that the Word export tests for.
                                            Dim Type As String = IIf(GetProp(Pieces(J), "type") = "1", "دريافتي", "ارسالي")
                                            Dim Name As String = System.Net.WebUtility.HtmlDecode(GetProp(Pieces(J), "contact_name"))
                                            ' Entities are decoded and every "+" is removed, so
                                            ' "+15551234" becomes "15551234".
                                            Dim Phone As String = Replace(System.Net.WebUtility.HtmlDecode(GetProp(Pieces(J), "address")), "+", "")
                                            Dim MessageDate As Date = New Date(1970, 1, 1, 0, 0, 0)
                                            ' The date attribute is milliseconds after 1970-01-01;
                                            ' 86400000 gives 1970-01-02 00:00. The string is
                                            ' converted implicitly, so an empty or non-numeric
                                            ' date throws and lands in the Catch below.
                                            MessageDate = MessageDate.AddMilliseconds(GetProp(Pieces(J), "date"))
                                            Dim PersianCalendar As New System.Globalization.PersianCalendar
                                            ' The offset is picked from the Persian month of the
                                            ' UTC time: +4:30 in months 1–6 and +3:30 otherwise.
                                            ' Every date and time column uses the shifted time.
                                            If PersianCalendar.GetMonth(MessageDate) < 7 Then
                                                MessageDate = MessageDate.Add(New TimeSpan(4, 30, 0))
                                            Else
                                                MessageDate = MessageDate.Add(New TimeSpan(3, 30, 0))
                                            End If
                                            ' For 1970-01-02 00:00 the Persian month is 10, so
                                            ' 3:30 is added, giving "3:30 - 1970/01/02" and
                                            ' "02/01/1970 - 3:30". In a custom format "/" is
                                            ' replaced by the current culture's date separator.
                                            Dim GregorianDate As String = MessageDate.ToString("H:mm - yyyy/MM/dd")
                                            Dim GregorianDateDayFirst As String = MessageDate.ToString("dd/MM/yyyy - H:mm")

                                            ' Parts are joined without zero padding, so the same
                                            ' instant gives the day name followed by "1348/10/12".
                                            ' GetDayOfWeek counts from Sunday as 0.
                                            Dim PersianDate As String = PersianDayName(PersianCalendar.GetDayOfWeek(MessageDate)) & " " & PersianCalendar.GetYear(MessageDate) & "/" & PersianCalendar.GetMonth(MessageDate) & "/" & PersianCalendar.GetDayOfMonth(MessageDate)
                                            Dim PersianDateDayFirst As String = PersianDayName(PersianCalendar.GetDayOfWeek(MessageDate)) & " " & PersianCalendar.GetDayOfMonth(MessageDate) & "/" & PersianCalendar.GetMonth(MessageDate) & "/" & PersianCalendar.GetYear(MessageDate)
                                            Dim Time As String = MessageDate.ToString("H:mm")
                                            ' Line-break entities become CRLF before HtmlDecode
                                            ' handles the remaining entities.
                                            Dim Body As String = System.Net.WebUtility.HtmlDecode(DecodeLineBreaks(GetProp(Pieces(J), "body")))
                                            ' Only pieces 0 through 20 reach the grid, which is a
                                            ' preview; every message still goes into both strings.
                                            If J < 21 Then
                                                DataGridView1.Rows.Add(Type, Name, Phone, PersianDate, GregorianDate, Time, Body)
                                            End If

                                            OrgPayamaks += Type & "$1$" & Name & "$1$" & Phone & "$1$" & PersianDateDayFirst & "$1$" & GregorianDateDayFirst & "$1$" & Time & "$1$" & Body & "$2$"
                                            ' The U+200C characters around the phone stay in the
                                            ' CSV cell text.
                                            OrgPayamRev += Type & "$1$" & Name & "$1$" & ChrW(&H200C) & Phone & ChrW(&H200C) & "$1$" & PersianDate & "$1$" & GregorianDate & "$1$" & Time & "$1$" & Body & "$2$"
                                        End If
                                    Next
                                    ' UBound(Pieces) counts "<sms " occurrences, not the count
                                    ' attribute value.
                                    Label9.Text = "تعداد پيامک" & ChrW(&H200C) & "ها: " & UBound(Pieces) & " عدد"
                                    ' A transparent background marks success, and the yellow used
                                    ' elsewhere marks an error.
                                    Label9.BackColor = Color.FromName("transparent")
                                    Label9.Visible = True
                                    Button1.Enabled = True
                                    ' The cursor is reset here because Exit Sub skips the reset
                                    ' after the loop.
                                    Cursor = Cursors.Default
                                    Exit Sub
                                Catch ex As Exception
                                    ' Button1 is enabled even after an error, so records appended
                                    ' before the failure can still be exported.
                                    Label9.Text = "خطا! [" & ex.Message & "]"
                                    Label9.BackColor = Color.FromArgb(255, 255, 128)
                                    Label9.Visible = True
                                    Button1.Enabled = True
                                End Try
                            Else
                                ' Each error message ends with a bracketed tag naming the check
                                ' that failed.
                                Label9.Text = "فرمت فايل نامعتبر است! [cnt int]"
                                Label9.BackColor = Color.FromArgb(255, 255, 128)
                                Label9.Visible = True
                            End If
                        Else
                            Label9.Text = "فرمت فايل نامعتبر است! [count]"
                            Label9.BackColor = Color.FromArgb(255, 255, 128)
                            Label9.Visible = True
                        End If
                    Else
                        Label9.Text = "پسوند فايل صحيح نيست! [xml]"
                        Label9.BackColor = Color.FromArgb(255, 255, 128)
                        Label9.Visible = True
                    End If
                Else
                    Label9.Text = "پسوند فايل پيدا نشد! [.]"
                    Label9.BackColor = Color.FromArgb(255, 255, 128)
                    Label9.Visible = True
                End If
            Else
                Label9.Text = "مسير فايل پيدا نشد! [\]"
                Label9.BackColor = Color.FromArgb(255, 255, 128)
                Label9.Visible = True
            End If
        Next
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds ` name="` first, then ` name='`, and returns the text up to the next matching quote,
    ''' or "" if neither is found. The leading space keeps "date" from matching "readable_date". For
    ''' ` x type="2"` the match starts at 3, length 7, value start 10, closing quote 11, length
    ''' 11-3-7=1, giving "2".
    ''' </summary>
    Public Function GetProp(ByVal Str As String, ByVal Prop As String) As String
        Dim DoubleQuoted = " " & Prop & "="""
        Dim SingleQuoted = " " & Prop & "='"
        If Str.IndexOf(DoubleQuoted) > 0 Then
            Return Mid(Str, InStr(Str, DoubleQuoted) + Len(DoubleQuoted), InStr(InStr(Str, DoubleQuoted) + Len(DoubleQuoted), Str, """") - InStr(Str, DoubleQuoted) - Len(DoubleQuoted))
        ElseIf Str.IndexOf(SingleQuoted) > 0 Then
            Return Mid(Str, InStr(Str, SingleQuoted) + Len(SingleQuoted), InStr(InStr(Str, SingleQuoted) + Len(SingleQuoted), Str, "'") - InStr(Str, SingleQuoted) - Len(SingleQuoted))
        Else
            Return ""
        End If
    End Function

    Private Function HtmlText(ByVal value As String) As String
        ' The fields were decoded from the XML when dropped, so they are only encoded here.
        Return System.Net.WebUtility.HtmlEncode(value)
    End Function

    Public Function DecodeLineBreaks(ByVal str As String) As String
        ' Only the &#10; entity becomes CRLF. The Word export later turns CRLF into <br>.
        Return Replace(str, "&#10;", vbCrLf)
    End Function

    ''' <summary>
    ''' Maps day-of-week numbers from 0 for Sunday to 6 for Saturday onto Persian names; any other
    ''' number gives "".
    ''' </summary>
    Public Function PersianDayName(ByVal day As Integer) As String
        Select Case day
            Case 0
                Return "يكشنبه"
            Case 1
                Return "دوشنبه"
            Case 2
                Return "سه" & ChrW(&H200C) & "شنبه"
            Case 3
                Return "چهارشنبه"
            Case 4
                Return "پنجشنبه"
            Case 5
                Return "جمعه"
            Case 6
                Return "شنبه"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Only file drops get the Copy effect; other data keeps the effect None, so WinForms raises no
    ''' DragDrop for it.
    ''' </summary>
    Private Sub Label7_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Label7.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Application.Exit()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The menu opens at an offset of 198 pixels right and 156 pixels up from Button1's
        ' top-left corner.
        ContextMenuStrip1.Show(Button1, 198, -156)
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ContextMenuStrip1.Close()
    End Sub

    ''' <summary>
    ''' Builds a right-to-left HTML page, saves it under a .doc name and opens it with the shell's
    ''' default handler for that extension.
    ''' </summary>
    Private Sub WordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WordToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Label9.Visible = False
        Dim Content = "<html dir=rtl><head><meta property=""og:locale"" content=""fa_IR""/><meta property=""og:url"" content=""http://garnevia.example/"" /><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""><meta name=""viewport"" content=""width=device-width, initial-scale=1.0""></head><body style=""font-family:tahoma;font-size:9pt;direction:rtl;text-align:right""><p style=""text-align:center"">به نام خدا</p>"
        ' The trailing "$2$" leaves an empty last element, so the loop stops one short of UBound.
        ' An empty OrgPayamaks gives no records and a page with only the heading.
        Dim Records As String() = Split(OrgPayamaks, "$2$")
        For J = 0 To UBound(Records) - 1
            Dim Fields As String() = Split(Records(J), "$1$")
            ' Sent messages print in green addressed "to" the contact; every other type prints in
            ' red as "from" the contact.
            If Fields(0) = "ارسالي" Then
                Content += "<p style=""color:green;"">در روز " & HtmlText(Fields(3)) & " ساعت " & HtmlText(Fields(5)) & " (" & HtmlText(Fields(4)) & ") براي " & HtmlText(Fields(1)) & " (" & HtmlText(Fields(2)) & ") ارسال شد:</p>"
            Else
                Content += "<p style=""color:red;"">در روز " & HtmlText(Fields(3)) & " ساعت " & HtmlText(Fields(5)) & " (" & HtmlText(Fields(4)) & ") از طرف " & HtmlText(Fields(1)) & " (" & HtmlText(Fields(2)) & ") دريافت شد:</p>"
            End If
            ' The body is HTML-encoded before CRLF becomes <br>, so the inserted tags are not
            ' escaped.
            Content += "<p style=""border:2px black solid;padding:10px;font-size:10pt;"">" & Replace(HtmlText(Fields(6)), vbCrLf, "<br>") & "</p>"
        Next
        Content += "</body></html>"
        Dim FilePath As String = OrgFilePath & OrgFileName & ".doc"
        Try
            ' Deleting and then appending amounts to overwriting any earlier export of the same
            ' name.
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If
            File.AppendAllText(FilePath, Content, Encoding.UTF8)
            System.Diagnostics.Process.Start(FilePath)
        Catch ex As Exception
            Label9.Text = "خطا! [" & ex.Message & "]"
            Label9.BackColor = Color.FromArgb(255, 255, 128)
            Label9.Visible = True
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes OrgPayamRev as a semicolon-separated CSV with a header row of seven column titles,
    ''' each followed by ";".
    ''' </summary>
    Private Sub ExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Label9.Visible = False
        Dim Content = ""
        Dim Records As String() = Split(OrgPayamRev, "$2$")
        Content += "وضعيت;نام;شماره;تاريخ شمسي;تاريخ ميلادي;ساعت;متن پيامک;" & vbCrLf
        ' The same trailing-separator rule applies, and an empty string yields only the header
        ' row.
        For J = 0 To UBound(Records) - 1
            Dim Fields As String() = Split(Records(J), "$1$")
            For K = 0 To UBound(Fields)
                ' Replaces the Persian yeh and kaf code points with their Arabic forms. Each field
                ' is quoted, with its quotes doubled, and followed by ";".
                Content += """" & Replace(Replace(Replace(Fields(K), "ی", "ي"), "ک", "ك"), """", """""") & """;"
            Next
            ' Every row, including the header, ends with a ";" before its CRLF.
            Content += vbCrLf
        Next
        ' The CSV is written beside the source XML and, like the Word export, replaces any
        ' existing file of that name.
        Dim FilePath As String = OrgFilePath & OrgFileName & ".csv"
        Try
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If
            File.AppendAllText(FilePath, Content, Encoding.UTF8)
            System.Diagnostics.Process.Start(FilePath)
        Catch ex As Exception
            Label9.Text = "خطا! [" & ex.Message & "]"
            Label9.BackColor = Color.FromArgb(255, 255, 128)
            Label9.Visible = True
        End Try
        Cursor = Cursors.Default
    End Sub
End Class
