' Checks whether a key exists in a catalog table. Each catalog is loaded from the data layer once
' per instance and cached in a DataSet under its book name. VerifiValue loads the table on first
' use, then filters the cached copy.
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer.Catalog

Namespace BusinessLayer.Catalog
    Public Class CLS_GenericCatalogBAL


        Private dataSetCatalogos As New DataSet
        Private CatalogDAL As New CLS_GenericCatalogDAL

        Public Function VerifiValue(ByVal BookName As String, ByVal Field As String, ByVal Clave As String) As Boolean
            ' The cache is keyed only by BookName, so a later call with another Field reuses the
            ' table loaded for the first field.
            If Not CatalogExist(BookName) Then
                GetCatalog(BookName, Field)
            End If
            Return ExistValueField(BookName, Field, Clave)
        End Function
        Private Sub GetCatalog(ByVal BookName As String, ByVal Field As String)
            Dim DT As DataTable = CatalogDAL.GetValuesCatalogSAT(BookName, Field)
            ' Naming the table after the book is what lets CatalogExist find it later.
            DT.TableName = BookName
            dataSetCatalogos.Tables.Add(DT)
        End Sub

        Private Function CatalogExist(BookName) As Boolean
            Return dataSetCatalogos.Tables.Contains(BookName)
        End Function
        Private Function ExistValueField(ByVal BookName As String, ByVal Field As String, ByVal Clave As String) As Boolean
            Dim DR() As DataRow
            ' Single quotes are doubled, so the key O'Neil becomes the filter Field = 'O''Neil'.
            ' Field is inserted as given.
            DR = dataSetCatalogos.Tables(BookName).Select(String.Format("{0} = '{1}'", Field, If(Clave Is Nothing, Clave, Clave.Replace("'", "''"))), "", DataViewRowState.CurrentRows)
            If DR IsNot Nothing AndAlso DR.Length > 0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Namespace
