Namespace Interfaces

    ''' <summary>
    ''' Importa el layout de Excel 1.2 (complemento de nomina 1.2, plantilla
    ''' LayoutRecibosNomina1_0_2): las columnas de los registros del layout de texto 1.2.
    ''' </summary>
    Public Class CLS_InterfaceExcel_12
        Inherits CLS_InterfaceExcel

        Protected Overrides Function GetRecords() As Dictionary(Of String, String)
            Return Records12
        End Function

    End Class

End Namespace
