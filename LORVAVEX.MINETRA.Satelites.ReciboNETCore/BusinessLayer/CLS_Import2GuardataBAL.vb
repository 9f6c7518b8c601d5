' Wraps data-layer lookups of a book name and an XML field, writes XML text to a file in a Temp
' folder under the working directory, and deletes that folder. Returned file paths stay valid only
' until DeleteTempFolder runs, since it removes every file CreateXMLFile wrote.
Namespace BusinessLayer
    Public Class CLS_Import2GuardataBAL
        Private ImportDAL As New DataLayer.CLS_Import2GuardataDAL
        ''' <summary>
        ''' Fixed when the instance is created, so a later change of working directory does not move
        ''' this folder.
        ''' </summary>
        Private TempFolder As String = String.Format("{0}\Temp", Environment.CurrentDirectory)
        Public Function GetBookNameFromeFact_Cfds(ByVal ComprobanteBookId As Integer) As String
            Return ImportDAL.GetBookNameFromeFact_Cfds(ComprobanteBookId)
        End Function
        Public Function GetFieldXML(ByVal ComprobanteBookId As Integer, ByVal ComprobanteId As Integer, ByVal BookName As String) As String
            Return ImportDAL.GetFieldXML(ComprobanteBookId, ComprobanteId, BookName)
        End Function
        Public Function CreateXMLFile(NameDocument As String, XMLContent As String) As String
            Dim filePath = String.Format("{0}\{1}", TempFolder, NameDocument)
            If Not IO.Directory.Exists(TempFolder) Then
                IO.Directory.CreateDirectory(TempFolder)
            End If
            Dim xmlDoc As New Xml.XmlDocument()

            ' Parsing comes before the writer is created, so malformed content throws without
            ' creating a file.
            xmlDoc.LoadXml(XMLContent)
            ' XmlWriter.Create overwrites any existing file of the same name.
            Using writer As Xml.XmlWriter = Xml.XmlWriter.Create(filePath)
                xmlDoc.Save(writer)
            End Using
            Return filePath
        End Function
        Public Sub DeleteTempFolder()
            If System.IO.Directory.Exists(TempFolder) Then
                System.IO.Directory.Delete(TempFolder, True)
            End If
        End Sub
    End Class
End Namespace
