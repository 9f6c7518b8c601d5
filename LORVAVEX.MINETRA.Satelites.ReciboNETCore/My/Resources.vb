Namespace My.Resources

    ''' <summary>
    ''' Recursos del modulo: scripts SQL incrustados (Resources\*.sql), la plantilla facturaPDF
    ''' y las imagenes de menu y fondo.
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' Reads the embedded resource named "Resources." followed by the file name, as one string.
        ''' Each property of this module calls it on every access, so nothing is cached. If no
        ''' resource has that exact name, GetManifestResourceStream returns Nothing and the
        ''' StreamReader constructor throws ArgumentNullException.
        ''' </summary>
        Private Function GetText(ByVal Name As String) As String
            ' The Using block disposes the reader, and the manifest stream with it, once the text
            ' has been read to the end.
            Using Reader As New IO.StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Resources." & Name))
                Return Reader.ReadToEnd()
            End Using
        End Function

        ''' <summary>
        ''' This script and the other SQL scripts below come back as plain text. A change to a .sql
        ''' file only shows up if it is embedded again under the same name.
        ''' </summary>
        Friend ReadOnly Property DropStored_Procedures As String
            Get
                Return GetText("DropStored_Procedures.sql")
            End Get
        End Property

        Friend ReadOnly Property GetDeducciones As String
            Get
                Return GetText("GetDeducciones.sql")
            End Get
        End Property

        Friend ReadOnly Property GetPercepciones As String
            Get
                Return GetText("GetPercepciones.sql")
            End Get
        End Property

        Friend ReadOnly Property GetIncapacidades As String
            Get
                Return GetText("GetIncapacidades.sql")
            End Get
        End Property

        Friend ReadOnly Property GetHorasExtra As String
            Get
                Return GetText("GetHorasExtra.sql")
            End Get
        End Property

        Friend ReadOnly Property GetTipoNomina As String
            Get
                Return GetText("GetTipoNomina.sql")
            End Get
        End Property

        Friend ReadOnly Property USP_RPT_GetConceptos As String
            Get
                Return GetText("USP_RPT_GetConceptos.sql")
            End Get
        End Property

        Friend ReadOnly Property RPT_USP_GetRecibosTimbrados As String
            Get
                Return GetText("RPT_USP_GetRecibosTimbrados.sql")
            End Get
        End Property

        ''' <summary>
        ''' The PDF template is read as raw XML text rather than parsed, so callers receive the file
        ''' exactly as it was embedded.
        ''' </summary>
        Friend ReadOnly Property facturaPDF As String
            Get
                Return GetText("facturaPDF.xml")
            End Get
        End Property

        ''' <summary>
        ''' This image and the others below build a new 16 by 16 Bitmap on each access, so two reads
        ''' never return the same object and each caller owns the bitmap it gets.
        ''' </summary>
        Friend ReadOnly Property recibonet_02 As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ImportRecibos As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Email_Send As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Document_2_Delete As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Document_2_Check As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property FondoReciboNet As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

    End Module
End Namespace
