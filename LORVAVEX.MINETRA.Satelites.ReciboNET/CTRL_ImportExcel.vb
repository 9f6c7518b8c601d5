' Lets the user pick an Excel workbook and imports it into the caller's book dataset, using the
' importer that matches a version key. Header rows that carry an error message are shown in the
' grid, and the outcome is stored on the log entry tied to the import. Save stamps each header row
' with the payroll type and hands the dataset to the Excel interface. GridControl1 and
' SplashScreenManager1 are shared by the import path.
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Public Class CTRL_ImportExcel
#Region "Constructores"

#End Region 'Constructores

#Region "Eventos"

#End Region 'Eventos

#Region "Metodos Publicos"

    ''' <summary>
    ''' Returns the chosen file path once import, error check and log update have finished, or
    ''' Nothing when the dialog is cancelled or returns a blank name.
    ''' </summary>
    Public Function GetExcelFile(ByRef BookDataSet As CLS_BookDataset, Version As String) As String
        Try

            Using fileDialog As New OpenFileDialog()
            fileDialog.InitialDirectory = "c:\"
            fileDialog.Filter = "Excel Files (*.xls)|*.xls|Excel Files  (*.xlsx)|*.xlsx"
            fileDialog.FilterIndex = 1
            fileDialog.RestoreDirectory = True
            If fileDialog.ShowDialog() = DialogResult.OK Then
                ' The grid is cleared before importing, because the success or error decision
                ' further down reads only the grid; stale rows from a previous import would
                ' otherwise count as errors.
                Me.GridControl1.DataSource = Nothing
                If Not String.IsNullOrWhiteSpace(fileDialog.FileName) Then

                    SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Importando archivo")
                    SplashScreenManager1.SetWaitFormDescription("Cargando y validando informacion")

                    ' Each known key builds its own importer. An unknown key skips the import, and
                    ' the checks below run on the dataset as it was passed in.
                    Select Case Version
                        Case "Excel_1_0"
                            Dim ObjInterface As New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceExcel
                            ObjInterface.ImportDocument(fileDialog.FileName, BookDataSet)

                        Case "Excel_1_1"
                            Dim ObjInterface As New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceExcel_1
                            ObjInterface.ImportDocument(fileDialog.FileName, BookDataSet)

                        Case "Excel_1_2"
                            Dim ObjInterface As New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceExcel_12
                            ObjInterface.ImportDocument(fileDialog.FileName, BookDataSet)
                    End Select

                    ' CopyToDataTable throws on an empty row array, so the grid is filled only
                    ' when at least one row has an error message.
                    Dim rows = BookDataSet.HeaderTable.Select("ErrorMessage <> '' ")
                    If rows.Length > 0 Then
                        Me.GridControl1.DataSource = rows.CopyToDataTable()
                    End If

                    Dim Bitacora As CLS_BitacoraInfo
                    Dim BitacoraBAL As New CLS_BitacoraBAL
                    Bitacora = New CLS_BitacoraInfo
                    ' The log entry is looked up by the IdBitacora of the first header row and
                    ' replaces the object created just above. If HeaderTable has no rows, Rows(0)
                    ' throws and the Catch below handles it.
                    Bitacora = BitacoraBAL.GetentityObject(CInt(BookDataSet.HeaderTable.Rows(0).Item("IdBitacora")))

                    ' The wait form is closed here, before the message boxes, so the dialogs
                    ' appear without it.
                    If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

                    ' HasError is true exactly when the grid was filled with error rows above.
                    If (TypeOf Me.GridControl1.DataSource Is DataTable AndAlso
                (CType(Me.GridControl1.DataSource, DataTable)).Rows.Count > 0) Then
                        MessageBox.Show("El archivo que importo tiene errores, favor de modificarlos antes de procesar la nomina.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Bitacora.HasError = True
                    Else
                        Bitacora.HasError = False
                        MessageBox.Show("El archivo que importo se proceso correctamente.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    BitacoraBAL.Save(Bitacora)

                    Return fileDialog.FileName
                End If
            End If
            End Using

            Return Nothing
        Catch ex As Exception
            ' The wait form is closed if still visible. The new exception carries only the
            ' original message, so callers get no inner exception or original type.
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            Throw New Exception(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' With a null dataset, a missing HeaderTable or no header rows, nothing is changed or saved.
    ''' </summary>
    Public Sub Save(ByRef BookDataSet As CLS_BookDataset, TipoNomina As String)
        Try
            Dim InterfaceExcel As New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceExcel

            If (BookDataSet IsNot Nothing) AndAlso (BookDataSet.HeaderTable IsNot Nothing) AndAlso (BookDataSet.HeaderTable.Rows.Count > 0) Then
                For Each Reng As DataRow In BookDataSet.HeaderTable.Rows
                    Reng("ConceptoPago") = TipoNomina
                    ' For example, ClaveNomina "A01" with TipoNomina "Pago Quincenal" becomes
                    ' "A01-PagoQuincenal". Calling Save again on the same rows appends the suffix
                    ' a second time.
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

#Region "Propiedades"

#End Region 'Propiedades

End Class
