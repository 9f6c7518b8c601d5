' Lets the user pick one or more XML files and imports them together into the caller's book
' dataset. Header rows that carry an error message are shown in the grid, and the outcome is
' recorded on the linked log entry. Save stamps each header row with the payroll type and saves
' the dataset through the Excel interface's SaveDocument. The flow matches the Excel import
' control, except that several files are passed at once and a summary text is returned instead of
' a path.
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Public Class CTRL_ImportXml
#Region "Constructores"

#End Region 'Constructores

#Region "Eventos"

#End Region 'Eventos

#Region "Metodos Publicos"

    ''' <summary>
    ''' Returns a summary of how many files were picked, or Nothing when the dialog is cancelled or
    ''' returns a blank name.
    ''' </summary>
    Public Function GetXmlFiles(ByRef BookDataSet As CLS_BookDataset, Version As String) As String
        Try

            Using fileDialog As New OpenFileDialog()
            fileDialog.InitialDirectory = "c:\"
            fileDialog.Filter = "Excel Files (*.xml)|*.xml"
            fileDialog.FilterIndex = 2
            ' With multiselect on, FileName holds only the first pick; the full set reaches the
            ' importer through FileNames.
            fileDialog.Multiselect = True
            If fileDialog.ShowDialog() = DialogResult.OK Then
                ' The grid is cleared first, because the error decision below reads only the grid.
                Me.GridControl1.DataSource = Nothing
                If Not String.IsNullOrWhiteSpace(fileDialog.FileName) Then

                    SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Importando archivo")
                    SplashScreenManager1.SetWaitFormDescription("Cargando y validando informacion")

                    ' "Xml_3_2" and "Xml_4_0" run an import. Any other value leaves BookDataSet as it was,
                    ' and the checks below run on it unchanged.
                    Select Case Version
                        Case "Xml_3_2", "Xml_4_0"
                            Dim ObjInterface As New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceXml
                            ObjInterface.ImportDocument(fileDialog.FileNames, BookDataSet)
                    End Select

                    ' The guard exists because CopyToDataTable throws on an empty row array.
                    Dim rows = BookDataSet.HeaderTable.Select("ErrorMessage <> '' ")
                    If rows.Length > 0 Then
                        Me.GridControl1.DataSource = rows.CopyToDataTable()
                    End If

                    Dim Bitacora As CLS_BitacoraInfo
                    Dim BitacoraBAL As New CLS_BitacoraBAL
                    Bitacora = New CLS_BitacoraInfo
                    ' The IdBitacora of the first header row selects the log entry. An empty
                    ' HeaderTable makes Rows(0) throw into the Catch below.
                    Bitacora = BitacoraBAL.GetentityObject(CInt(BookDataSet.HeaderTable.Rows(0).Item("IdBitacora")))

                    If (TypeOf Me.GridControl1.DataSource Is DataTable AndAlso
                (CType(Me.GridControl1.DataSource, DataTable)).Rows.Count > 0) Then
                        MessageBox.Show("El archivo que importo tiene errores, favor de modificarlos antes de procesar la nomina.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Bitacora.HasError = True
                    Else
                        Bitacora.HasError = False
                        MessageBox.Show("El archivo que importo se proceso correctamente.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    BitacoraBAL.Save(Bitacora)

                    ' Unlike the Excel import, the wait form stays up while the message boxes
                    ' show, and closes only after the log is saved.
                    SplashScreenManager1.CloseWaitForm()

                    ' For example, three selected files give "3 archivos (xml) seleccionados. ("
                    ' followed by today's date as yyyyMMdd and ")".
                    Return String.Format("{0} archivos (xml) seleccionados. ({1})", fileDialog.FileNames.Length, DateTime.Now.ToString("yyyyMMdd"))
                End If
            End If
            End Using

            Return Nothing
        Catch ex As Exception
            ' The new exception carries only the original message.
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            Throw New Exception(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Does nothing when the dataset, its HeaderTable or its rows are missing.
    ''' </summary>
    Public Sub Save(ByRef BookDataSet As CLS_BookDataset, TipoNomina As String)
        Try
            Dim InterfaceExcel As New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceExcel

            If (BookDataSet IsNot Nothing) AndAlso (BookDataSet.HeaderTable IsNot Nothing) AndAlso (BookDataSet.HeaderTable.Rows.Count > 0) Then
                For Each Reng As DataRow In BookDataSet.HeaderTable.Rows
                    Reng("ConceptoPago") = TipoNomina
                    ' Spaces are stripped only from the suffix: "Pago Quincenal" appends
                    ' "-PagoQuincenal" to the existing key, and ConceptoPago keeps the text with
                    ' spaces.
                    Reng("ClaveNomina") = String.Format("{0}-{1}", Reng("ClaveNomina"), TipoNomina.Replace(" ", ""))
                Next

                InterfaceExcel.SaveDocument(BookDataSet)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region 'Metodos Publicos

#Region "Metodos"

#End Region 'Metodos

End Class
