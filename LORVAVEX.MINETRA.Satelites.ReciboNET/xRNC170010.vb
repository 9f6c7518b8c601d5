' Reconciles a worker list read from an Excel file against the payroll receipts generated for one
' chosen date, and shows the result in a banded grid. Picking a file fills the form-level
' DataTable with distinct worker key and total pairs. LoadEspiritGridSource then turns those pairs
' into a List of CLS_EspiritSource bound to the grid. The reconcile button rebuilds that list,
' fetches the date's receipts, copies each matching receipt into its row through FillReciboInfo,
' and appends extra rows for workers with more than one receipt. RowStyle then colors rows by
' their canceled, duplicate and match flags, but only while allowRowStyle is set.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Public Class xRNC170010
    ''' <summary>
    ''' Gates the row coloring: it is cleared while a new file loads and set again only after the
    ''' load finishes without error, so a failed load leaves the grid uncolored.
    ''' </summary>
    Private allowRowStyle As Boolean = False
    ''' <summary>
    ''' Distinct worker key and total pairs from the last loaded sheet; it is Nothing until a file
    ''' loads, and the reconcile button does nothing while it is Nothing or empty.
    ''' </summary>
    Private Trabajadoresdt As DataTable = Nothing
    Private Sub xRNC170010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Asignando el nombre de la forma a la barra del ribbon
        FormNameBarStaticItem.Caption = Me.Name
        ' Defaults the reconcile date to today, with no time part.
        DateEdit1.EditValue = Now.Date
    End Sub

    Private Sub ConciliarBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ConciliarBarButtonItem.ItemClick
        Try
            ' Without loaded workers or a date nothing happens and no message appears; the same
            ' holds for a date before 2014.
            If Trabajadoresdt IsNot Nothing AndAlso
                    Trabajadoresdt.Rows.Count > 0 AndAlso
                    DateEdit1.EditValue IsNot Nothing Then
                If CDate(DateEdit1.EditValue).Year >= 2014 Then '2014 en adelante inicia recibonet
                    ' Each run starts again from the Excel rows, so no receipt or duplicate row of an
                    ' earlier run remains.
                    LoadEspiritGridSource()
                    ' Receipts are requested by the chosen date's day, month and year.
                    Dim DTReciboNet = (New ReciboNETCore.BusinessLayer.CLS_ReciboBAL()).GetRecibosGenerated(
                                            CDate(DateEdit1.EditValue).Day,
                                            CDate(DateEdit1.EditValue).Month,
                                            CDate(DateEdit1.EditValue).Year)
                    If DTReciboNet IsNot Nothing AndAlso DTReciboNet.Rows.Count > 0 Then
                        Dim TempList As New List(Of CLS_EspiritSource)
                        Dim EspiritRownumber As Integer = 0
                        ' Each grid row is matched against every receipt whose NumEmpleado equals
                        ' its worker key.
                        For Each Row As CLS_EspiritSource In GridControl1.DataSource
                            Dim ReciboRow As DataRow()
                            ReciboRow = DTReciboNet.Select(String.Format("NumEmpleado = '{0}'", Row.Num_Empleado), Nothing, DataViewRowState.CurrentRows)
                            If ReciboRow IsNot Nothing AndAlso ReciboRow.Count > 0 Then
                                If ReciboRow.Length = 1 Then
                                    'Le llenamos el rengo con la info de recibonet porque solo encontro 1
                                    FillReciboInfo(Row, ReciboRow(0))

                                Else
                                    ' Example: worker 101 with three receipts keeps the first
                                    ' receipt in its own row and gets two new rows flagged
                                    ' Duplicado. Each new row carries the original Total, so the
                                    ' match test in FillReciboInfo still works for it.
                                    Dim SameName As Integer = 0
                                    For Each ReciboRowItem In ReciboRow
                                        If SameName = 0 Then
                                            FillReciboInfo(Row, ReciboRowItem) 'En el primero le llenamos lo que tiene 
                                            SameName += 1
                                        Else 'En las demás instnacias 
                                            'Necesitamos crear un schema nuevo para no modificar por referencia el row actual
                                            Dim DuplicateRowManual As New CLS_EspiritSource()
                                            DuplicateRowManual.Num_Empleado = Row.Num_Empleado
                                            DuplicateRowManual.Total = Row.Total
                                            DuplicateRowManual.Duplicado = True

                                            FillReciboInfo(DuplicateRowManual, ReciboRowItem)
                                            ' Extra rows are collected here instead of going
                                            ' straight into the grid list, because adding to a
                                            ' List while For Each enumerates it throws.
                                            TempList.Add(DuplicateRowManual) 'Terminamos el proceso y lo asignamos al grid
                                        End If
                                    Next
                                End If
                            End If
                            ' Focus follows the row being matched and is set back to the first row
                            ' after the loop.
                            Me.BandedGridView1.FocusedRowHandle = EspiritRownumber
                            EspiritRownumber += 1
                        Next
                        ' Added only after the loop ends; sorting by worker key then places each
                        ' duplicate next to its original row.
                        For Each itemNew As CLS_EspiritSource In TempList
                            DirectCast(GridControl1.DataSource, List(Of CLS_EspiritSource)).Add(itemNew)
                        Next
                        Num_EmpleadoGridColumn.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                        Me.BandedGridView1.FocusedRowHandle = 0
                        GridControl1.RefreshDataSource()
                    Else
                        ' By this point the grid has already been rebuilt from the Excel rows, so
                        ' it still shows the workers without receipt data.
                        Throw New Exception("No encontré nada en ese rango de fechas.")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, including the no-results case above, is shown as an information
            ' message.
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ButtonEdit1_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEdit1.ButtonClick
        Cursor = Cursors.WaitCursor
        Try
        Dim opf As New OpenFileDialog()
        opf.InitialDirectory = "c:\"
        opf.Filter = "Excel Files (*.xls)|*.xls"
        opf.FilterIndex = 2
        opf.RestoreDirectory = True
        If opf.ShowDialog() = DialogResult.OK Then
            If Not String.IsNullOrWhiteSpace(opf.FileName) Then
                ' Coloring is turned off and the grid and worker table are cleared before reading,
                ' so an unreadable file leaves an empty grid.
                allowRowStyle = False
                Me.GridControl1.DataSource = Nothing
                Trabajadoresdt = Nothing
                Me.GridControl1.RefreshDataSource()
                Dim dt As DataTable
                dt = PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(opf.FileName).Tables(0)
                Dim dv As DataView = New DataView(dt)
                ' Keeps distinct pairs over both columns. Rows (101, 500), (101, 500) and (101,
                ' 250) give two rows for worker 101: (101, 500) and (101, 250).
                dt = dv.ToTable(True, "CLAVE_TRABAJADOR", "TOTAL")
                Trabajadoresdt = dt
                LoadEspiritGridSource()
                ButtonEdit1.Text = opf.FileName
                allowRowStyle = True
            End If
        End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' Sits after the Try block, so the wait cursor is also reset after an error or a cancelled
        ' dialog.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Canceled or duplicate rows turn salmon. A row whose ExistRecibo is False turns yellow, and
    ''' because that check comes last it wins over salmon. Negative handles, such as group rows, are
    ''' skipped.
    ''' </summary>
    Private Sub BandedGridView1_RowStyle(sender As Object, e As Views.Grid.RowStyleEventArgs) Handles BandedGridView1.RowStyle
        If (e.RowHandle >= 0 AndAlso allowRowStyle) Then
            If Not IsDBNull(Me.BandedGridView1.GetRowCellValue(e.RowHandle, Me.BandedGridView1.Columns("IsCanceled"))) Then
                If Me.BandedGridView1.GetRowCellValue(e.RowHandle, Me.BandedGridView1.Columns("IsCanceled")) Then
                    e.Appearance.BackColor = Color.Salmon
                    e.Appearance.BackColor2 = Color.SeaShell
                End If
            End If
            If Not IsDBNull(Me.BandedGridView1.GetRowCellValue(e.RowHandle, Me.BandedGridView1.Columns("Duplicado"))) Then
                If Me.BandedGridView1.GetRowCellValue(e.RowHandle, Me.BandedGridView1.Columns("Duplicado")) Then
                    e.Appearance.BackColor = Color.Salmon
                    e.Appearance.BackColor2 = Color.SeaShell
                End If
            End If
            If Not IsDBNull(Me.BandedGridView1.GetRowCellValue(e.RowHandle, Me.BandedGridView1.Columns("ExistRecibo"))) Then
                If Not CBool(Me.BandedGridView1.GetRowCellValue(e.RowHandle, Me.BandedGridView1.Columns("ExistRecibo"))) Then
                    e.Appearance.BackColor = Color.FromArgb(255, 255, 128)
                    e.Appearance.BackColor2 = Color.FromArgb(255, 255, 192)
                End If
            End If
        End If
    End Sub

    Private Sub LoadEspiritGridSource()
        If Trabajadoresdt IsNot Nothing AndAlso Trabajadoresdt.Rows.Count > 0 Then
            Dim counter As Integer = 0
            Dim EmptySource As New List(Of CLS_EspiritSource)
            ' A new empty list is bound first so that every row goes into the same object the grid
            ' displays; the grid refreshes once after the loop.
            GridControl1.DataSource = EmptySource
            For Each row As DataRow In Trabajadoresdt.Rows
                ' Keys that are null or not numeric, such as header or text lines, are skipped. A
                ' null or non-numeric TOTAL on a kept row makes CDbl throw, and the calling
                ' handler reports it.
                If Not IsDBNull(row("CLAVE_TRABAJADOR")) AndAlso IsNumeric(row("CLAVE_TRABAJADOR")) Then
                    SetProgramMessage("Trabajador : " & row("CLAVE_TRABAJADOR") & "")

                    Dim temp As New CLS_EspiritSource With {.Num_Empleado = CInt(row("CLAVE_TRABAJADOR")),
                                                            .Total = CDbl(row("TOTAL"))}
                    DirectCast(GridControl1.DataSource, List(Of CLS_EspiritSource)).Add(temp)
                    Me.BandedGridView1.FocusedRowHandle = counter
                    counter += 1
                End If
            Next
            GridControl1.RefreshDataSource()
            SetProgramMessage("")
        End If
    End Sub

    ''' <summary>
    ''' Copies only non-null receipt columns, so a null column leaves the row's current value.
    ''' ExistRecibo is only ever set to True, and only when the Excel total equals the receipt total
    ''' exactly: 1500.5 against 1500.5 matches, but any difference leaves the row yellow.
    ''' </summary>
    Private Sub FillReciboInfo(ByRef Espirititem As CLS_EspiritSource, ByVal Row As DataRow)
        With Espirititem
            If Not IsDBNull(Row("ClaveNomina")) Then .ClaveNomina = Row("ClaveNomina")
            If Not IsDBNull(Row("ComprobanteBookId")) Then .ComprobanteBookId = Row("ComprobanteBookId")
            If Not IsDBNull(Row("ComprobanteId")) Then .ComprobanteId = Row("ComprobanteId")
            If Not IsDBNull(Row("Series_Folios")) Then .Series_Folios = Row("Series_Folios")
            If Not IsDBNull(Row("IsCanceled")) Then .IsCanceled = Row("IsCanceled")
            If Not IsDBNull(Row("Total")) Then .TimbreTotal = Row("Total")
            If Not IsDBNull(Row("ConceptoPago")) Then .TipoNomina = Row("ConceptoPago")
            If .Total = .TimbreTotal Then .ExistRecibo = True
        End With
    End Sub

    ''' <summary>
    ''' One grid row: Num_Empleado and Total come from Excel, and the rest is filled from a receipt.
    ''' RowStyle reads IsCanceled, Duplicado and ExistRecibo as columns by these property names.
    ''' </summary>
    Private Class CLS_EspiritSource

        Public Property Num_Empleado As Integer
        Public Property Total As Double
        Public Property TimbreTotal As Double
        Public Property TipoNomina As String
        Public Property ComprobanteId As Integer
        Public Property ComprobanteBookId As Integer
        Public Property ClaveNomina As String
        Public Property Series_Folios As String
        Public Property IsCanceled As Boolean
        Public Property ExistRecibo As Boolean
        Public Property Duplicado As Boolean

    End Class

End Class
