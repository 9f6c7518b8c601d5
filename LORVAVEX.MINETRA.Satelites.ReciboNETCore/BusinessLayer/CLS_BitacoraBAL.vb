Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer

Namespace BusinessLayer
    ''' <summary>
    ''' Reglas de negocio de la bitacora de importaciones (book eBitacora)
    ''' </summary>
    Public Class CLS_BitacoraBAL

#Region "Declaraciones"
        Public Const m_BookName As String = "eBitacora"
        Public Const m_BookDescription As String = "Bitacora de importacion de recibos"
        Private m_BitacoraDAL As DataLayer.CLS_BitacoraDAL
#End Region

#Region "Constructores"
        Public Sub New()
            m_BitacoraDAL = New DataLayer.CLS_BitacoraDAL
        End Sub
#End Region

        ''' <summary>
        ''' Todas las entradas de la bitacora, para el grid
        ''' </summary>
        Public Function GetentityObject() As List(Of CLS_BitacoraInfo)
            Return m_BitacoraDAL.GetentityObject()
        End Function

        ''' <summary>
        ''' La entrada con ese Id (NUM_DOC), Nothing si no existe
        ''' </summary>
        Public Function GetentityObject(ByVal Id As Integer) As CLS_BitacoraInfo
            Return m_BitacoraDAL.GetentityObject(Id).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Con Id = 0 agrega la entrada y le asigna su nuevo Id; si no, la actualiza. Regresa el Id.
        ''' </summary>
        Public Function Save(ByVal oBitacoraInfo As CLS_BitacoraInfo) As Integer
            Return m_BitacoraDAL.Save(oBitacoraInfo)
        End Function

        Public Function GetBookStructure(ByVal Owner As String) As CLS_BookStructure
            Dim oBookStructure As New CLS_BookStructure(m_BookName, m_BookDescription, Owner) With {.TableName = m_BookName}
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.NombreArchivo, "varchar(300)")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.FechaImportacion, "datetime")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.FechaGeneracion, "datetime")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.NumRegistros, "int")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.NumRecibos, "int")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.NumRecinosGenerados, "int")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.Completo, "bit")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.Descripcion, "varchar(300)")
            oBookStructure.AddField(CLS_BitacoraInfo.DataBaseFieldName.HasError, "bit")
            Return oBookStructure
        End Function

    End Class
End Namespace
