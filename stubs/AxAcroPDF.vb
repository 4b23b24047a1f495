' Stand-in for AxAcroPDFLib.AxAcroPDF, Adobe Reader's ActiveX PDF viewer (AcroPDF.dll as wrapped by the
' Windows Forms ActiveX importer), which cannot be had here. Compiled into PM-HIP (PMHIP.vbproj).
' LoadFile(path) shows the PDF's pages one below the other, rendered by pdftoppm (Debian's poppler-utils).
Namespace Global.AxAcroPDFLib

    Public Class AxAcroPDF
        Inherits Panel

        Public Sub New()
            AutoScroll = True
            BackColor = Color.Gray
        End Sub

        Public Function LoadFile(fileName As String) As Boolean
            Controls.Clear()
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
            IO.Directory.CreateDirectory(folder)
            Dim info As New ProcessStartInfo("pdftoppm", "-r 96 -png """ & fileName.Replace("\"c, IO.Path.DirectorySeparatorChar) & """ """ & IO.Path.Combine(folder, "page") & """") With {.UseShellExecute = False}
            Process.Start(info).WaitForExit()
            Dim y As Integer = 8
            For Each png As String In IO.Directory.GetFiles(folder, "*.png").OrderBy(Function(f) f)
                Using fs As New IO.FileStream(png, IO.FileMode.Open, IO.FileAccess.Read)
                    Dim page As New PictureBox With {.Image = New Bitmap(Image.FromStream(fs)), .SizeMode = PictureBoxSizeMode.AutoSize, .Location = New Point(8, y)}
                    Controls.Add(page)
                    y += page.Height + 8
                End Using
            Next
            IO.Directory.Delete(folder, True)
            Return Controls.Count > 0
        End Function

    End Class

End Namespace
