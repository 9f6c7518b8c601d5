' Shows the log entries returned by CLS_BitacoraBAL in a grid and lets the user pick one to build
' a CLS_BookDataset over the "eRecibos" source. Load fills the grid through LoadData. The select
' button and a double-click on the grid both call GetReciboInformation, which builds the dataset
' for the focused entry, sets IsGenerated and closes the form with DialogResult.OK. The caller
' reads Bookdataset and IsGenerated after the dialog returns. Toolbar actions add print preview,
' Excel export, the find panel and a normalize step that runs menu option "AAI" and reloads the
' grid.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNET.Classes
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer

Public Class xRNC110010

    ''' <summary>
    ''' Dataset built by GetReciboInformation for the chosen log entry; it stays Nothing until a row
    ''' has been selected.
    ''' </summary>
    Private m_Bookdataset As CLS_BookDataset
    ''' <summary>
    ''' True when the selected entry was already complete, so the dataset holds all of its rows
    ''' rather than only the unprocessed ones.
    ''' </summary>
    Private m_IsGenerated As Boolean

#Region "Propiedades"
    Public Property Bookdataset As CLS_BookDataset
        Get
            Return m_Bookdataset
        End Get
        Set(value As CLS_BookDataset)
            m_Bookdataset = value
        End Set
    End Property

    Public Property IsGenerated As Boolean
        Get
            Return m_IsGenerated
        End Get
        Set(value As Boolean)
            m_IsGenerated = value
        End Set
    End Property
#End Region

#Region "Form Log"
    Private Sub xRNC110010_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Both flags are cleared while loading and restored in Finally, so a failure in LoadData
        ' still leaves them set again and is shown as a message instead of propagating.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Try

                    FormNameBarStaticItem.Caption = Name
                    SetProgramMessage("Obteniendo informacion de bitacora")

                    GridView1.ShowFindPanel()

                    LoadData()

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bStart = True
                    bEnableEvents = True
                    SetProgramMessage("")
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Procedimientos"
    Private Sub SelectBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SelectBarButtonItem.ItemClick
        GetReciboInformation()
    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As System.EventArgs) Handles GridControl1.DoubleClick
        GetReciboInformation()
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        GridView1.ShowPrintPreview()
    End Sub

    Private Sub Export2ExcelBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Export2ExcelBarButtonItem.ItemClick
        Dim oSaveFileDialog As New SaveFileDialog() With {.DefaultExt = "xls",
                                                          .Filter = "Documentos de Excel(*.xls)|*.xls",
                                                          .RestoreDirectory = True,
                                                          .Title = "Indique el nombre del archivo a guardar."}

        If oSaveFileDialog.ShowDialog() = DialogResult.OK Then
            Dim oXlsExportOptions As New XlsExportOptions()
            oXlsExportOptions.ShowGridLines = True
            GridControl1.ExportToXls(oSaveFileDialog.FileName, oXlsExportOptions)
            ' Opens the saved file right after the export so the user sees the result.
            CLS_Excel.OpenExcelFile(oSaveFileDialog.FileName)
        End If

    End Sub

    Private Sub SearchBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        GridView1.ShowFindPanel()
    End Sub

    Private Sub NomalizeBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles NomalizeBarButtonItem.ItemClick
        Dim oOptioon As New CLS_MenuOption("AAI")
        Cursor = Cursors.WaitCursor
        oOptioon.PerformOption()

        ' Reloads so the grid reflects whatever the option changed.
        LoadData()

        Cursor = Cursors.Default

    End Sub
#End Region

#Region "Metodos"

    Private Sub LoadData()

        Dim oBitacoraBAL As New CLS_BitacoraBAL

        ' Each call creates a new business object and rebinds the grid, replacing the previous
        ' data.
        GridControl1.DataSource = oBitacoraBAL.GetentityObject

        GridView1.BestFitColumns()

    End Sub

    Private Sub GetReciboInformation()

        ' With no focused row nothing happens and the form stays open.
        If GridView1.GetFocusedRow IsNot Nothing Then

            ' Example: a complete entry with Id 7 gives the filter "IdBitacora = 7"; an incomplete
            ' one adds "and (procesado is null or procesado = 0)", keeping only rows whose
            ' processed flag is empty or zero.
            If GridView1.GetFocusedRowCellValue(CompletoGridColumn) = True Then
                m_Bookdataset = New CLS_BookDataset("eRecibos", String.Format("IdBitacora = {0}", GridView1.GetFocusedRowCellValue(IdGridColumn)))
                MessageBox.Show("Toda la informacion de este registro esta procesada.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                IsGenerated = True
            Else
                m_Bookdataset = New CLS_BookDataset("eRecibos", String.Format("IdBitacora = {0} and (procesado is null or procesado = 0)", GridView1.GetFocusedRowCellValue(IdGridColumn)))
                IsGenerated = False
            End If

            ' Setting DialogResult before Close lets a caller using ShowDialog see OK and then
            ' read the two properties.
            DialogResult = DialogResult.OK
            Close()
        End If


    End Sub

#End Region


End Class
