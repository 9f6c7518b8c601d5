Namespace Interfaces

    ''' <summary>
    ''' Importa el layout de Excel 1.1 (plantilla layoutrecibosnomina1_0_1), que tiene las mismas
    ''' columnas que el 1.0, como el layout de texto 1.0.1 comparte los registros del 1.0.
    ''' </summary>
    Public Class CLS_InterfaceExcel_1
        Inherits CLS_InterfaceExcel

    End Class

End Namespace
