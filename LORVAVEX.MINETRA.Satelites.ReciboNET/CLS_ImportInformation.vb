' Holds summary data about an imported file, such as its name and its counts of receipts and
' generated receipts. The data sits in plain get/set properties over private fields, with no
' validation or side effects. Description and Category attributes from System.ComponentModel label
' most properties, so a property grid groups them under Informacion with help text.
Imports System.ComponentModel
Public Class CLS_ImportInformation
    Private m_NombreArchivo As String
    Private m_Descripcion As String
    Private m_NumRecibos As Integer
    ''' <summary>
    ''' Stored as text, unlike the integer counts.
    ''' </summary>
    Private m_Totalatimbrar As String
    Private m_Completo As String
    Private m_Recibosgenerado As Integer

    <Description("Nombre del archivo")> _
    <Category("Informacion")> _
    Public Property NombreArchivo() As String
        Get
            Return m_NombreArchivo
        End Get
        Set(ByVal value As String)
            m_NombreArchivo = value
        End Set
    End Property

    <Description("Descripcion")> _
    <Category("Informacion")> _
    Public Property Descripcion() As String
        Get
            Return m_Descripcion
        End Get
        Set(ByVal value As String)
            m_Descripcion = value
        End Set
    End Property

    <Description("Numero de recibos")> _
    <Category("Informacion")> _
    Public Property NumRecibos() As Integer
        Get
            Return m_NumRecibos
        End Get
        Set(ByVal value As Integer)
            m_NumRecibos = value
        End Set
    End Property

    ''' <summary>
    ''' Has no Description or Category attributes, so a property grid shows it outside the
    ''' Informacion group and without help text.
    ''' </summary>
    Public Property TotalaTimbrar() As String
        Get
            Return m_Totalatimbrar
        End Get
        Set(ByVal value As String)
            m_Totalatimbrar = value
        End Set
    End Property


    <Description("Completo")> _
    <Category("Informacion")> _
    Public Property Completo() As String
        Get
            Return m_Completo
        End Get
        Set(ByVal value As String)
            m_Completo = value
        End Set
    End Property

    <Description("Recibos Generados")> _
    <Category("Informacion")> _
    Public Property RecibosGenerados() As Integer
        Get
            Return m_Recibosgenerado
        End Get
        Set(ByVal value As Integer)
            m_Recibosgenerado = value
        End Set
    End Property

End Class
