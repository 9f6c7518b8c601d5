''' <summary>
''' Importación de xml (menu AAH): the same as AAA for receipts imported from stamped XMLs
''' (xRNC130110); their CFDI is already stamped, so it is only stored in its eFact_Cfds book.
''' </summary>
Public Class xRNC150011
    Inherits xRNC100010

    Public Sub New()
        Text = "Importacion de xml"
    End Sub

    Protected Overrides Function GetImportForm() As Form
        Return New xRNC130110
    End Function

    Protected Overrides Function Stamp(ByVal ReciboBAL As ReciboNETCore.BusinessLayer.CLS_ReciboBAL, ByVal Emisor As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo, ByVal Rows As DataRow()) As Facturak.CLS_ComprobanteInfo
        Return New Facturak.BusinessLayer.CLS_ComprobanteBAL().GuardarComprobanteTimbrado(Rows(0)("XML").ToString(), Rows(0)("Serie").ToString())
    End Function
End Class
