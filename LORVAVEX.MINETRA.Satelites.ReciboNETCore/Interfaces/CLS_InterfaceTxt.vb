Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace Interfaces

    ''' <summary>
    ''' Importa el archivo de texto delimitado por pipes (layout 1.0) al book eRecibos: cada recibo
    ''' va de un registro FE a un FR; sus registros de datos (FD, GT) se repiten en un renglon de
    ''' eRecibos por cada linea de detalle (DP, DD, DI, DH). La clave de nomina es el NoControl del
    ''' registro FE.
    ''' </summary>
    Public Class CLS_InterfaceTxt
        Inherits CLS_InterfaceExcel

        ''' <summary>
        ''' Errores del ultimo archivo importado, uno por linea del archivo; vacio si no hubo.
        ''' </summary>
        Public Property ErroMessage As String = String.Empty

        Public Overrides Sub ImportDocument(ByVal FilePath As String, ByRef BookDataSet As CLS_BookDataset)
            Dim Records = GetRecords()
            Dim Errors As New Text.StringBuilder
            Dim Header As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim Lines() As String = IO.File.ReadAllLines(FilePath)
            BookDataSet = CreateBook(FilePath)
            For LineNumber As Integer = 1 To Lines.Length
                If String.IsNullOrWhiteSpace(Lines(LineNumber - 1)) Then Continue For
                Dim Values() As String = Lines(LineNumber - 1).Split("|"c)
                Dim TipoRegistro As String = Values(0).Trim.ToUpper
                ' FE abre un recibo y FR lo cierra: los datos de uno no pasan al siguiente.
                If TipoRegistro = "FE" OrElse TipoRegistro = "FR" Then Header.Clear()
                If TipoRegistro = "FR" Then Continue For
                If Not Records.ContainsKey(TipoRegistro) Then
                    Errors.AppendLine(String.Format("Linea {0}: Tipo de registro '{1}' desconocido.", LineNumber, TipoRegistro))
                    Continue For
                End If
                Dim Line = If(TipoRegistro.StartsWith("D"), New Dictionary(Of String, String)(Header, StringComparer.OrdinalIgnoreCase), Header)
                Dim Fields() As String = Records(TipoRegistro).Split("|"c)
                For Index As Integer = 0 To Fields.Length - 1
                    Line(Fields(Index)) = If(Index + 1 < Values.Length, Values(Index + 1), "")
                Next
                If TipoRegistro.StartsWith("D") Then
                    Line("ClaveNomina") = If(Line.ContainsKey("NoControl"), Line("NoControl"), "")
                    Dim Message As String = AddLine(BookDataSet, TipoRegistro, Line)
                    If Message <> "" Then Errors.AppendLine(String.Format("Linea {0}: {1}", LineNumber, Message))
                End If
            Next
            ErroMessage = Errors.ToString
            CloseBitacora(BookDataSet, Errors.Length > 0)
        End Sub

        Public Sub Save(ByRef BookDataSet As CLS_BookDataset)
            SaveDocument(BookDataSet)
        End Sub

    End Class

End Namespace
