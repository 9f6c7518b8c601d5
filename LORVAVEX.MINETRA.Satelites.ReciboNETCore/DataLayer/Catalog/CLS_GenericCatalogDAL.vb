Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace DataLayer.Catalog
    ''' <summary>
    ''' Lectura de los catalogos del SAT (books)
    ''' </summary>
    Public Class CLS_GenericCatalogDAL

        ''' <summary>
        ''' Los renglones del catalogo BookName; traen la columna Field
        ''' </summary>
        Public Function GetValuesCatalogSAT(ByVal BookName As String, ByVal Field As String) As DataTable
            Dim Catalogo As DataTable = New CLS_BookDataset(BookName).HeaderTable
            If Catalogo Is Nothing OrElse Not Catalogo.Columns.Contains(Field) Then
                Throw New Exception(String.Format("No existe el catalogo [{0}] con el campo [{1}].", BookName, Field))
            End If
            Return Catalogo
        End Function

    End Class
End Namespace
