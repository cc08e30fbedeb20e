''' <summary>
''' Drives the program from the load event: it checks the command line, passes an existing XML and
''' PDF to AggiungiAttach or reports an error, and each branch ends the application.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim myArgs As String() = Environment.GetCommandLineArgs()
        ' Index 0 holds the program path, so three entries mean exactly two user arguments.
        If myArgs.Length = 3 Then
            Dim myFileXML As String = myArgs(1)
            Dim myPDF As String = myArgs(2)
            If IO.File.Exists(myFileXML) And IO.File.Exists(myPDF) Then
                p7mXmlConverter.AggiungiAttach(myFileXML, myPDF)
            Else
                MsgBox("File input XML inesistente o file PDF inesistente")
                End
            End If
            End
        Else
            MsgBox("Errore argumenti di avvio: Inserire un file (.xml) e il file PDF da allegare come 2 parametri al programma." + Environment.NewLine + Environment.NewLine + "Es. AddAttachment2XML.exe mioFile.xml mioPDF.pdf")
            End
        End If
        End
    End Sub
End Class
