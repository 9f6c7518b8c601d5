' Carries one log record as plain state: a numeric id, a file name, generation and import dates,
' three counters, a completion flag, an error flag and a description. Each value sits in a private
' field behind a read/write property that stores and returns it unchanged, with no validation. The
' nested DataBaseFieldName class pairs each property with the string name of its database column,
' so storage code can refer to columns through constants. No member depends on another, so
' properties can be set in any order.
Namespace EntityLayer

    ''' <summary>
    ''' A new instance holds the language defaults until set: zero for Id and the counters, False
    ''' for both flags, Nothing for the strings and the Date type's minimum value for both dates.
    ''' Callers cannot tell an unset date from a real one without their own check.
    ''' </summary>
    Public Class CLS_BitacoraInfo

#Region "Atributos"

        Private m_Id As Integer

        Private m_Completo As Boolean

        Private m_NumRecinosGenerados As Integer

        Private m_NumRecibos As Integer

        Private m_NumRegistros As Integer

        Private m_FechaGeneracion As Date

        Private m_FechaImportacion As Date

        Private m_NombreArchivo As String

        Private m_Descripcion As String

        ''' <summary>
        ''' Kept apart from m_Completo; nothing here makes the two flags agree, so a record may be
        ''' both complete and in error.
        ''' </summary>
        Private m_HasError As Boolean


#End Region

#Region "Propiedades publicas"


        Public Property Id() As Integer
            Get
                Return Me.m_Id
            End Get
            Set(ByVal Value As Integer)
                Me.m_Id = Value
            End Set
        End Property

        Public Property Completo() As Boolean
            Get
                Return Me.m_Completo
            End Get
            Set(ByVal Value As Boolean)
                Me.m_Completo = Value
            End Set
        End Property

        Public Property NumRecinosGenerados() As Integer
            Get
                Return Me.m_NumRecinosGenerados
            End Get
            Set(ByVal Value As Integer)
                Me.m_NumRecinosGenerados = Value
            End Set
        End Property

        Public Property NumRecibos As Integer
            Get
                Return m_NumRecibos
            End Get
            Set(value As Integer)
                m_NumRecibos = value
            End Set
        End Property

        Public Property NumRegistros() As Integer
            Get
                Return Me.m_NumRegistros
            End Get
            Set(ByVal Value As Integer)
                Me.m_NumRegistros = Value
            End Set
        End Property

        Public Property FechaGeneracion() As Date
            Get
                Return Me.m_FechaGeneracion
            End Get
            Set(ByVal Value As Date)
                Me.m_FechaGeneracion = Value
            End Set
        End Property

        Public Property FechaImportacion() As Date
            Get
                Return Me.m_FechaImportacion
            End Get
            Set(ByVal value As Date)
                Me.m_FechaImportacion = value
            End Set
        End Property

        Public Property NombreArchivo() As String
            Get
                Return Me.m_NombreArchivo
            End Get
            Set(ByVal Value As String)
                Me.m_NombreArchivo = Value
            End Set
        End Property
        Public Property Descripcion() As String
            Get
                Return Me.m_Descripcion
            End Get
            Set(ByVal Value As String)
                Me.m_Descripcion = Value
            End Set
        End Property

        Public Property HasError As Boolean
            Get
                Return m_HasError
            End Get
            Set(ByVal value As Boolean)
                m_HasError = value
            End Set
        End Property

#End Region

#Region "DataBaseFielName"

        Public Class DataBaseFieldName


            ''' <summary>
            ''' The only constant whose column name differs from its property name: Id is stored in
            ''' the NUM_DOC column.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"

            Public Const NombreArchivo As String = "NombreArchivo"

            Public Const FechaImportacion As String = "FechaImportacion"

            Public Const FechaGeneracion As String = "FechaGeneracion"

            Public Const NumRegistros As String = "NumRegistros"

            Public Const NumRecibos As String = "NumRecibos"

            Public Const NumRecinosGenerados As String = "NumRecinosGenerados"

            Public Const Completo As String = "Completo"

            Public Const Descripcion As String = "Descripcion"


            Public Const HasError As String = "HasError"
        End Class


#End Region
    End Class


End Namespace
