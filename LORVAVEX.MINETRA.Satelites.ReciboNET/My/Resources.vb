Namespace My.Resources
    ' Hand-written in place of the Resources.resx designer: the files of Resources\ are embedded
    ' under their own names; the images are blank placeholders.
    Friend Module Resources
        ''' <summary>
        ''' Opens the embedded resource under its exact manifest name and copies all of it into a
        ''' new array. Each call reads the stream again and returns a fresh copy, which a caller may
        ''' change without affecting others.
        ''' </summary>
        Private Function ReadBytes(ByVal Name As String) As Byte()
            Using Embedded = GetType(Resources).Assembly.GetManifestResourceStream(Name), Memory As New Global.System.IO.MemoryStream()
                Embedded.CopyTo(Memory)
                Return Memory.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' The XML bytes are decoded as UTF-8 on every read. Nothing is cached, so repeated reads
        ''' repeat the decoding.
        ''' </summary>
        Friend ReadOnly Property ParametrosReciboNET As String
            Get
                Return Global.System.Text.Encoding.UTF8.GetString(ReadBytes("ParametrosReciboNET.xml"))
            End Get
        End Property

        Friend ReadOnly Property LayoutRecibosNomina1_0_2 As Byte()
            Get
                Return ReadBytes("LayoutRecibosNomina1_0_2.xls")
            End Get
        End Property

        ''' <summary>
        ''' Manifest names are matched case-sensitively, so this lower-case name must stay exactly
        ''' as the file is embedded, unlike the 1_0_2 layout above.
        ''' </summary>
        Friend ReadOnly Property layoutrecibosnomina1_0_1 As Byte()
            Get
                Return ReadBytes("layoutrecibosnomina1_0_1.xls")
            End Get
        End Property

        Friend ReadOnly Property layoutrecibonettxt_1_0_0_01 As String
            Get
                Return Global.System.Text.Encoding.UTF8.GetString(ReadBytes("layoutrecibonettxt_1_0_0_01.txt"))
            End Get
        End Property

        ''' <summary>
        ''' Each get builds a new, fully transparent bitmap of the stated size. The caller owns it
        ''' and should dispose of it.
        ''' </summary>
        Friend ReadOnly Property _32 As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Symbol_Check As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Symbol_Delete_12x12 As Bitmap
            Get
                Return New Bitmap(12, 12)
            End Get
        End Property

        Friend ReadOnly Property Warning As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property check As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property _1407447721_advance_search As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property
    End Module
End Namespace
