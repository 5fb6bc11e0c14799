' Writes the stored message records in OrgPayamRev to a UTF-8 text file and opens it, and shows
' any file error on Label9.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub TextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TextToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Label9.Visible = False


        Dim PayamTxt As String = ""
        ' The loop stops one short of the last split element, so any text after the final "$2$" is
        ' not exported.
        Dim Records() As String = Split(OrgPayamRev, "$2$", -1)
        For i = 0 To UBound(Records) - 1

            ' Each record needs at least seven "$1$" fields; field 0 picks the prefix and field 4
            ' is not written.
            Dim Fields() As String = Split(Records(i), "$1$", -1)
            If Fields(0) = "ارسالي" Then
                PayamTxt += "به "
            Else
                PayamTxt += "از "
            End If
            PayamTxt += Fields(1) + " - " + Fields(2) + " - " + Fields(3) + " - " + Fields(5) + ":" + vbNewLine + Fields(6) + vbNewLine

        Next

        Dim TextFile As String = OrgFilePath + OrgFileName + ".txt"

        Try
            ' Deleting first makes AppendAllText write a fresh file instead of adding to an
            ' earlier export.
            If File.Exists(TextFile) = True Then
                File.Delete(TextFile)
            End If
            File.AppendAllText(TextFile, PayamTxt, Encoding.UTF8)
            Process.Start(TextFile)
        Catch ex As Exception
            Label9.Text = "خطا! [" + ex.Message + "]"
            Label9.BackColor = Color.FromArgb(255, 255, 128)
            Label9.Visible = True
        End Try

        Me.Cursor = Cursors.Default
    End Sub
End Class
