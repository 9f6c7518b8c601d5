Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer

Namespace DataLayer
    ''' <summary>
    ''' Acceso al book eBitacora
    ''' </summary>
    Public Class CLS_BitacoraDAL

        ''' <summary>
        ''' Id = 0 trae todas las entradas
        ''' </summary>
        Public Function GetentityObject(Optional ByVal Id As Integer = 0) As List(Of CLS_BitacoraInfo)
            ' An Id of 5 filters with "Id = 5". An Id of 0 or less passes no filter and loads
            ' every entry.
            Dim oBookDataset As New CLS_BookDataset(BusinessLayer.CLS_BitacoraBAL.m_BookName, If(Id > 0, String.Format("{0} = {1}", CLS_BitacoraInfo.DataBaseFieldName.Id, Id), Nothing))
            ' Nulls map to defaults: text to Nothing, dates to Date.MinValue, counts to 0, flags
            ' to False. Save maps Nothing and Date.MinValue back to DBNull, so an entry survives a
            ' round trip.
            Return oBookDataset.HeaderTable.Rows.Cast(Of DataRow).Select(Function(Row) New CLS_BitacoraInfo With {
                .Id = Row(CLS_BitacoraInfo.DataBaseFieldName.Id),
                .NombreArchivo = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.NombreArchivo)), Nothing, Row(CLS_BitacoraInfo.DataBaseFieldName.NombreArchivo)),
                .FechaImportacion = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.FechaImportacion)), Date.MinValue, Row(CLS_BitacoraInfo.DataBaseFieldName.FechaImportacion)),
                .FechaGeneracion = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.FechaGeneracion)), Date.MinValue, Row(CLS_BitacoraInfo.DataBaseFieldName.FechaGeneracion)),
                .NumRegistros = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.NumRegistros)), 0, Row(CLS_BitacoraInfo.DataBaseFieldName.NumRegistros)),
                .NumRecibos = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.NumRecibos)), 0, Row(CLS_BitacoraInfo.DataBaseFieldName.NumRecibos)),
                .NumRecinosGenerados = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.NumRecinosGenerados)), 0, Row(CLS_BitacoraInfo.DataBaseFieldName.NumRecinosGenerados)),
                .Completo = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.Completo)), False, CBool(Row(CLS_BitacoraInfo.DataBaseFieldName.Completo))),
                .Descripcion = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.Descripcion)), Nothing, Row(CLS_BitacoraInfo.DataBaseFieldName.Descripcion)),
                .HasError = If(IsDBNull(Row(CLS_BitacoraInfo.DataBaseFieldName.HasError)), False, CBool(Row(CLS_BitacoraInfo.DataBaseFieldName.HasError)))}).ToList()
        End Function

        Public Function Save(ByVal oBitacoraInfo As CLS_BitacoraInfo) As Integer
            ' The filter is built even for Id 0. The check below decides between update and
            ' insert.
            Dim oBookDataset As New CLS_BookDataset(BusinessLayer.CLS_BitacoraBAL.m_BookName, String.Format("{0} = {1}", CLS_BitacoraInfo.DataBaseFieldName.Id, oBitacoraInfo.Id))
            Dim Row As DataRow
            ' An existing row is updated only when the Id is positive and still found. A positive
            ' Id that matches no row is inserted as a new entry.
            If oBitacoraInfo.Id > 0 AndAlso oBookDataset.HeaderTable.Rows.Count > 0 Then
                Row = oBookDataset.HeaderTable.Rows(0)
            Else
                Row = oBookDataset.HeaderTable.NewRow()
                oBookDataset.HeaderTable.Rows.Add(Row)
            End If
            Row(CLS_BitacoraInfo.DataBaseFieldName.NombreArchivo) = If(oBitacoraInfo.NombreArchivo, DBNull.Value)
            ' Date.MinValue stands for "no date" and is stored as DBNull, the reverse of the
            ' mapping in GetentityObject.
            Row(CLS_BitacoraInfo.DataBaseFieldName.FechaImportacion) = If(oBitacoraInfo.FechaImportacion = Date.MinValue, DBNull.Value, oBitacoraInfo.FechaImportacion)
            Row(CLS_BitacoraInfo.DataBaseFieldName.FechaGeneracion) = If(oBitacoraInfo.FechaGeneracion = Date.MinValue, DBNull.Value, oBitacoraInfo.FechaGeneracion)
            Row(CLS_BitacoraInfo.DataBaseFieldName.NumRegistros) = oBitacoraInfo.NumRegistros
            Row(CLS_BitacoraInfo.DataBaseFieldName.NumRecibos) = oBitacoraInfo.NumRecibos
            Row(CLS_BitacoraInfo.DataBaseFieldName.NumRecinosGenerados) = oBitacoraInfo.NumRecinosGenerados
            ' Flags are stored as 1/0, and GetentityObject reads them back with CBool.
            Row(CLS_BitacoraInfo.DataBaseFieldName.Completo) = If(oBitacoraInfo.Completo, 1, 0)
            Row(CLS_BitacoraInfo.DataBaseFieldName.Descripcion) = If(oBitacoraInfo.Descripcion, DBNull.Value)
            Row(CLS_BitacoraInfo.DataBaseFieldName.HasError) = If(oBitacoraInfo.HasError, 1, 0)
            oBookDataset.Save()
            ' The Id is read from the row after Save and written into the caller's object.
            ' CLS_InterfaceExcel.CreateBook relies on this: AddLine stamps that Id as IdBitacora,
            ' and the second Save in CloseBitacora updates the entry instead of inserting another.
            oBitacoraInfo.Id = Row(CLS_BitacoraInfo.DataBaseFieldName.Id)
            Return oBitacoraInfo.Id
        End Function

    End Class
End Namespace
