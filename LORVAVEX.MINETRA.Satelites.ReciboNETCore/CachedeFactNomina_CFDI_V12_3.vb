''' <summary>
''' Cache del reporte del recibo de nomina para la version 1.2 del complemento
''' </summary>
Public Class CachedeFactNomina_CFDI_V12_3
    Inherits CachedeFactNomina_CFDI_V1_2
End Class
