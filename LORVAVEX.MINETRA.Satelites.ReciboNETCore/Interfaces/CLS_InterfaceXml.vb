Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace Interfaces

    ''' <summary>
    ''' Importa CFDI 3.2 (complemento de nomina 1.1, columnas del layout 1.0) y 4.0 (nomina 1.2, layout
    ''' 1.2) de nomina ya timbrados al book eRecibos: un renglon por percepcion, deduccion, otro pago,
    ''' incapacidad u hora extra, con
    ''' los datos del comprobante, del receptor y de la nomina repetidos. La clave de nomina es el
    ''' UUID del timbre, asi un CFDI ya importado no se vuelve a importar; el texto del CFDI queda
    ''' en la columna XML. Sus claves (complemento 1.1) no se verifican contra los catalogos del SAT
    ''' de nomina 1.2.
    ''' </summary>
    Public Class CLS_InterfaceXml
        Inherits CLS_InterfaceExcel

        ''' <summary>
        ''' Atributos del CFDI y del complemento cuyo nombre no es el de la columna de eRecibos (los
        ''' demas se toman por su nombre, sin importar mayusculas).
        ''' </summary>
        Private Shared ReadOnly Names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"folio", "NoControl"}, {"TipoCambio", "TipodeCambio"}, {"metodoDePago", "MetodoPago"},
            {"condicionesDePago", "CondicionPago"}, {"formaDePago", "FormaPago"}, {"nombre", "RazonSocial"},
            {"descripcion", "ConceptoPago"}, {"CLABE", "CuentaBancaria"}, {"DomicilioFiscalReceptor", "CodigoPostal"},
            {"TipoPercepcion", "TipoPercepcion_Deduccion"}, {"TipoDeduccion", "TipoPercepcion_Deduccion"}, {"TipoOtroPago", "TipoPercepcion_Deduccion"}, {"Año", "Anio"},
            {"Descuento", "ImporteMonetario"}, {"Dias", "HorasExtrasDias"}, {"TipoHoras", "TipoHorasExtras"},
            {"HorasExtra", "HorasExtras"}, {"ImportePagado", "HorasExtrasImportePagado"}}

        ''' <summary>
        ''' Tipo de registro de cada nodo de detalle del complemento.
        ''' </summary>
        Private Shared ReadOnly Details As New Dictionary(Of String, String) From {
            {"Percepcion", "DP"}, {"Deduccion", "DD"}, {"Incapacidad", "DI"}, {"HorasExtra", "DH"}, {"OtroPago", "DO"}}

        Private Records As Dictionary(Of String, String) = Records10

        Protected Overrides Function GetRecords() As Dictionary(Of String, String)
            Return Records
        End Function

        Public Overloads Sub ImportDocument(ByVal FilePaths() As String, ByRef BookDataSet As CLS_BookDataset)
            CheckCatalogs = False
            BookDataSet = CreateBook(String.Format("{0} archivos (xml)", FilePaths.Length))
            For Each FilePath As String In FilePaths
                Dim Document As XDocument = XDocument.Load(FilePath)
                Records = If(CStr(Document.Root.Attribute("Version")) = "4.0", Records12, Records10)
                Dim Header As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each Node As XElement In Document.Descendants().Where(Function(Element) {"Comprobante", "Receptor", "Domicilio", "Concepto", "Nomina", "TimbreFiscalDigital"}.Contains(Element.Name.LocalName))
                    ' El domicilio es el del receptor, no el del emisor.
                    If Node.Name.LocalName = "Domicilio" AndAlso Node.Parent.Name.LocalName <> "Receptor" Then Continue For
                    AddAttributes(Header, Node)
                Next
                Header("ClaveNomina") = If(Header.ContainsKey("UUID"), Header("UUID"), "")
                For Each Node As XElement In Document.Descendants().Where(Function(Element) Details.ContainsKey(Element.Name.LocalName))
                    Dim Line As New Dictionary(Of String, String)(Header, StringComparer.OrdinalIgnoreCase)
                    ' El subsidio y la compensacion de saldos de un otro pago son nodos hijos.
                    For Each Element As XElement In Node.DescendantsAndSelf()
                        AddAttributes(Line, Element)
                    Next
                    AddLine(BookDataSet, Details(Node.Name.LocalName), Line)
                    With BookDataSet.HeaderTable.Rows(BookDataSet.HeaderTable.Rows.Count - 1)
                        .Item("UUID") = Header("ClaveNomina")
                        .Item("XML") = IO.File.ReadAllText(FilePath)
                    End With
                Next
            Next
            CloseBitacora(BookDataSet)
        End Sub

        Private Sub AddAttributes(ByVal Line As Dictionary(Of String, String), ByVal Node As XElement)
            For Each Attribute As XAttribute In Node.Attributes()
                Line(If(Names.ContainsKey(Attribute.Name.LocalName), Names(Attribute.Name.LocalName), Attribute.Name.LocalName)) = Attribute.Value
            Next
        End Sub

    End Class

End Namespace
