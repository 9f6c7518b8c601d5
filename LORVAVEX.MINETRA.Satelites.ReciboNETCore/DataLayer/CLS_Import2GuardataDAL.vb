Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace DataLayer
    ''' <summary>
    ''' Lectura de los comprobantes timbrados (books eFact_Cfds) que se envian a Guardata
    ''' </summary>
    Public Class CLS_Import2GuardataDAL

        ''' <summary>
        ''' Nombre (des_bloq) del book de comprobantes con ese id
        ''' </summary>
        Public Function GetBookNameFromeFact_Cfds(ByVal ComprobanteBookId As Integer) As String
            Return New CLS_Book().GetBookName(ComprobanteBookId)
        End Function

        ''' <summary>
        ''' El XML timbrado (CFDXML) del comprobante; Nothing si no existe
        ''' </summary>
        Public Function GetFieldXML(ByVal ComprobanteBookId As Integer, ByVal ComprobanteId As Integer, ByVal BookName As String) As String
            Dim Rows As DataRowCollection = New CLS_BookDataset(BookName, String.Format("num_doc = {0}", ComprobanteId)).HeaderTable.Rows
            Return If(Rows.Count > 0, Rows(0)("CFDXML").ToString(), Nothing)
        End Function

    End Class
End Namespace
