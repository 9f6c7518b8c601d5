Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer
    ''' <summary>
    ''' Reglas de negocio de los tipos de nomina (book eTipoNominas)
    ''' </summary>
    Public Class CLS_TipoNominaBAL

        Public Const m_BookName As String = "eTipoNominas"
        Public Const m_BookDescription As String = "Tipos de nomina"
        Private m_TipoNominaDAL As New DataLayer.CLS_TipoNominaDAL

        ''' <summary>
        ''' Los tipos de nomina (columna Name)
        ''' </summary>
        Public Function GetEntityObjects() As DataTable
            Return m_TipoNominaDAL.GetEntityObjects()
        End Function

        ''' <summary>
        ''' Agrega los tipos de nomina del SAT (c_TipoNomina) cuando el book esta vacio
        ''' </summary>
        Public Shared Sub InsertDefaultValues()
            Dim oTipoNominaDAL As New DataLayer.CLS_TipoNominaDAL
            oTipoNominaDAL.InsertDefaultValues("Ordinaria", "Extraordinaria")
        End Sub

        Public Function GetBookStructure(ByVal Owner As String) As CLS_BookStructure
            Return New CLS_BookStructure(m_BookName, m_BookDescription, Owner) With {.TableName = m_BookName}.AddField("Name", "varchar(100)")
        End Function

    End Class
End Namespace
