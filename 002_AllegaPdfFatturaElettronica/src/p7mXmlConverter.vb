' Attaches a PDF to an XML invoice in place: AggiungiAttach copies the XML to a sibling backup,
' loads from that copy, builds one Allegati element with the PDF's name, format "pdf" and base64
' content, appends a clone to each FatturaElettronicaBody child of the last top-level node, and
' overwrites the original file.
Imports System.IO
Imports System.Xml

Module p7mXmlConverter

    Public Function ConvertFileToBase64(fileName As String) As String
        ' The whole PDF is read into memory before encoding.
        Return Convert.ToBase64String(File.ReadAllBytes(fileName))
    End Function

    Public Sub AggiungiAttach(myFileXML As String, ByRef myPDF As String)

        ' --------------------- AGGIUNGE UN ATTACH AL FILE XML FIRMATO ELETTRONICAMENTE --------
        Dim xmlDirectory As String = Path.GetDirectoryName(myFileXML)
        Dim xmlFilename As String = Path.GetFileNameWithoutExtension(myFileXML)
        ' Example: C:\f\IT01.xml gives C:\f\IT01.xml_backup; an existing backup is deleted first
        ' because File.Copy without overwrite throws.
        xmlFilename += ".xml_backup"
        Dim xmlFileBackup As String = Path.Combine(xmlDirectory, xmlFilename)
        If File.Exists(xmlFileBackup) Then
            File.Delete(xmlFileBackup)
        End If
        File.Copy(myFileXML, xmlFileBackup)

        ' --------- AGGIUNGE LA PARTE PDF -----------

        Dim filenamePDF As String = Path.GetFileName(myPDF)
        Dim xmlContentFatt As XmlDocument = New XmlDocument
        xmlContentFatt.XmlResolver = Nothing
        ' Loading from the backup leaves the original path free to be rewritten at the end.
        xmlContentFatt.Load(xmlFileBackup)

        Dim base64pdf As String = ConvertFileToBase64(myPDF)

        ' Selezioniamo gli elementi FatturaBody
        Dim children = xmlContentFatt.LastChild.ChildNodes
        Dim allegati = xmlContentFatt.CreateElement("Allegati")
        Dim subElement1 = xmlContentFatt.CreateElement("NomeAttachment")
        subElement1.InnerText = filenamePDF
        allegati.AppendChild(subElement1)
        Dim subElementFormat = xmlContentFatt.CreateElement("FormatoAttachment")
        subElementFormat.InnerText = "pdf"
        allegati.AppendChild(subElementFormat)
        Dim subElement2 = xmlContentFatt.CreateElement("Attachment")
        subElement2.InnerText = base64pdf
        allegati.AppendChild(subElement2)

        For Each node As XmlNode In children
            If node.Name = "FatturaElettronicaBody" Then
                ' Cloning gives each body its own copy; appending the same node twice would only
                ' move it.
                node.AppendChild(allegati.CloneNode(True))
            End If
        Next

        Dim writer As XmlTextWriter = New XmlTextWriter(myFileXML, Nothing)
        writer.Formatting = Formatting.Indented
        xmlContentFatt.WriteContentTo(writer)
        writer.Close()

        MsgBox("PDF allegato correttamente alla fattura")

    End Sub

End Module
