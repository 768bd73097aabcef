Imports System.IO

''' <summary>
''' Prints a PDF: the document is written to a temporary file and handed to the program that
''' prints PDF files on this machine.
''' </summary>
Public NotInheritable Class PdfPrint
    Private Sub New()
    End Sub

    Public Shared Sub Print(Pdf As Stream)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        Using f As New FileStream(file, FileMode.Create)
            Pdf.CopyTo(f)
        End Using
        Process.Start(New ProcessStartInfo(file) With {.Verb = "print", .UseShellExecute = True})
    End Sub
End Class
