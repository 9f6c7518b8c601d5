Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace DataLayer
    ''' <summary>
    ''' Acceso al book eTipoNominas
    ''' </summary>
    Public Class CLS_TipoNominaDAL

        Public Function GetEntityObjects() As DataTable
            Return New CLS_BookDataset(BusinessLayer.CLS_TipoNominaBAL.m_BookName).HeaderTable
        End Function

        ''' <summary>
        ''' Called by CLS_TipoNominaBAL.InsertDefaultValues with "Ordinaria" and "Extraordinaria".
        ''' </summary>
        Public Sub InsertDefaultValues(ByVal ParamArray Names As String())
            Dim oBookDataset As New CLS_BookDataset(BusinessLayer.CLS_TipoNominaBAL.m_BookName)
            ' Values are added only to an empty book, so repeated calls never duplicate them. A
            ' book with any row gets nothing added.
            If oBookDataset.HeaderTable.Rows.Count = 0 Then
                For Each Name As String In Names
                    Dim Row As DataRow = oBookDataset.HeaderTable.NewRow()
                    Row("Name") = Name
                    oBookDataset.HeaderTable.Rows.Add(Row)
                Next
                ' Each new row is saved in a single Save.
                oBookDataset.Save()
            End If
        End Sub

    End Class
End Namespace
