' Shows a receipt's XML in an embedded web browser by parsing it, saving it to a randomly named
' file in a temp folder and navigating to that file. A toolbar button saves the receipt's XML to a
' file the user picks. Load sets the shared global config that defines the temp folder, so ViewXML
' relies on Load having run first. On close, the file named by _fileName is deleted.
Imports System.Text
Imports System.Xml
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.PROCNASA.BusinessLayer

Namespace Forms
Public Class xFEC750010
    ''' <summary>
    ''' Receipt given to the constructor; its CFDXML text is what Load shows and what the save
    ''' button writes.
    ''' </summary>
    Private m_ComprobanteInfo As CLS_ComprobanteInfo
    ''' <summary>
    ''' Full path of the temp file shown in the browser, overwritten by each view.
    ''' </summary>
    Private _fileName As String
    Private _xml As XmlDocument

    Public Sub New(ByVal ComprobanteInfo As Facturak.CLS_ComprobanteInfo)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_ComprobanteInfo = ComprobanteInfo
    End Sub

    Private Sub xFEC750010_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            'Definición de valores de configuración de la aplicación
            With MOD_General.gSystemConfig
                .ModuleName = "eFact"
                ' For a current directory of C:\App, the temp folder becomes C:\App\eFactTMP\.
                .ApplicationDirectory = String.Format("{0}\", Environment.CurrentDirectory)
                .TempDirectory = .ApplicationDirectory & "eFactTMP\"
            End With

            _xml = New XmlDocument
            ' Parsing first means malformed XML throws here, so no temp file is written and only
            ' the message box appears.
            _xml.LoadXml(m_ComprobanteInfo.CFDXML.Trim)

            If Not Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then
                Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
            End If
            ' Gives a new random name without creating a file, so each view writes to its own
            ' file.
            _fileName = Path.GetRandomFileName
            _fileName = Path.Combine(MOD_General.gSystemConfig.TempDirectory, _fileName)
            _xml.Save(_fileName)

            Me.webXmlBrowse.Navigate(_fileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
        End Try
    End Sub

    Private Sub xFEC750010_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The browser loads the file while the viewer is open, so it is deleted only when the
        ' viewer closes. A failed delete is ignored.
        Try
            File.Delete(_fileName)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Like Load, but for any XML string; it does not create the temp folder.
    ''' </summary>
    Sub ViewXML(ByVal xmlString As String)
        Try
            _xml = New XmlDocument
            _xml.LoadXml(xmlString.Trim)
            _fileName = Path.GetRandomFileName
            _fileName = Path.Combine(MOD_General.gSystemConfig.TempDirectory, _fileName)
            _xml.Save(_fileName)
            Me.webXmlBrowse.Navigate(_fileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
        End Try
    End Sub

    Private Sub bbtnGuardar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnGuardar.ItemClick
        Try
            Dim sfd As New SaveFileDialog()
            ' Asigno un filtro
            sfd.AddExtension = True
            sfd.DefaultExt = "xml"
            sfd.Filter = "(*.xml)|*.xml"
            sfd.Title = "Seleccione la ruta donde guardará el archivo XML"
            If (sfd.ShowDialog = Windows.Forms.DialogResult.OK) Then
                ' The parse is kept only as a check: malformed XML throws before anything is
                ' written.
                _xml = New XmlDocument
                _xml.LoadXml(m_ComprobanteInfo.CFDXML.Trim)
                ' Writes the trimmed original text as UTF-8, not the re-serialized document.
                CLS_FileAccess.WriteFile(sfd.FileName, New UTF8Encoding().GetBytes(m_ComprobanteInfo.CFDXML.Trim))
                MessageBox.Show("Archivo XML guardado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            sfd.Dispose()
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnGuardar_ItemClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Parses the text and writes it back with no indentation, so the result is compact XML.
    ''' </summary>
    Private Function formatXML(ByVal _text As String) As String
        Dim doc As XmlDocument = New XmlDocument
        doc.LoadXml(_text)

        Dim sb As StringBuilder = New StringBuilder
        Dim sw As IO.StringWriter = New IO.StringWriter(sb)
        Dim xtw As XmlTextWriter = Nothing

        Try
            xtw = New XmlTextWriter(sw)
            xtw.Formatting = Formatting.None
            doc.WriteTo(xtw)

        Finally
            ' Closing the writer in Finally flushes pending output into sb before it is read.
            If (xtw IsNot Nothing) Then
                xtw.Close()
            End If
        End Try

        Return sb.ToString
    End Function

End Class
End Namespace
