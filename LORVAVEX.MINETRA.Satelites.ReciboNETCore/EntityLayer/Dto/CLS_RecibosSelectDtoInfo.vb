Namespace EntityLayer.Dto
    ''' <summary>
    ''' Recibo seleccionado en pantalla
    ''' </summary>
    Public Class CLS_RecibosSelectDtoInfo
        Public Property ComprobanteId As Integer
        Public Property ComprobanteBookId As Integer
        Public Property UUID As String
    End Class
End Namespace
