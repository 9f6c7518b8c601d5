Namespace Interfaces

    ''' <summary>
    ''' Importa el archivo de texto layout 1.2 (complemento de nomina 1.2): registros FE FD GR EM
    ''' RE, lineas DP DH DJ DS DD DO DI y FR.
    ''' </summary>
    Public Class CLS_InterfaceTxt_12
        Inherits CLS_InterfaceTxt

        Protected Overrides Function GetRecords() As Dictionary(Of String, String)
            Return Records12
        End Function

    End Class

End Namespace
