Namespace Interfaces

    ''' <summary>
    ''' Importa el archivo de texto layout 1.0.1, con los mismos registros que el 1.0
    ''' (CTRL_ImportTXT.GetDefaultStructure).
    ''' </summary>
    Public Class CLS_InterfaceTxt_1
        Inherits CLS_InterfaceTxt

    End Class

End Namespace
