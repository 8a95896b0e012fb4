''' <summary>
''' Keeps a note's text, font and window size across runs by storing them in application settings.
''' Load restores them, and FormClosing writes them back. An empty font name or size setting means
''' nothing has been stored yet, so the designer's values are kept. The size is stored as
''' "width,height".
''' </summary>
Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = My.Settings.TextDocumentsWrittenInObnolioNoteBook
        If My.Settings.DocumentFonts <> "" Then
            ' The style string comes from FontStyle.ToString at closing, so "Bold, Italic" parses
            ' back into both flags.
            TextBox1.Font = New Font(My.Settings.DocumentFonts, My.Settings.DocumentFontSizes, CType([Enum].Parse(GetType(FontStyle), My.Settings.DocumentFontStyles), FontStyle))
        End If
        If My.Settings.LengthSize <> "" Then
            Dim s = My.Settings.LengthSize.Split(","c)
            Size = New Size(CInt(s(0)), CInt(s(1)))
        End If
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.TextDocumentsWrittenInObnolioNoteBook = TextBox1.Text
        My.Settings.DocumentFonts = TextBox1.Font.Name
        ' The size is converted with CInt, so a fractional point size such as 14.5 comes back as
        ' 14.
        My.Settings.DocumentFontSizes = CInt(TextBox1.Font.Size)
        My.Settings.DocumentFontStyles = TextBox1.Font.Style.ToString()
        ' A 500 by 300 window is stored as "500,300", which Load splits on the comma.
        My.Settings.LengthSize = Width & "," & Height
    End Sub

    Private Sub FontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FontToolStripMenuItem.Click
        ' Seeding the dialog with the current font lets Cancel leave everything unchanged.
        FontDialog1.Font = TextBox1.Font
        If FontDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Font = FontDialog1.Font
    End Sub
End Class
