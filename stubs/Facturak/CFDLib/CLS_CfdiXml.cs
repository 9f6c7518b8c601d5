// CFDI 4.0 XML of a receipt (cfdi:Comprobante with the nomina12:Nomina complement and, once
// stamped, the tfd:TimbreFiscalDigital), as the Facturak stand-in stores it in CFDXML.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using CFDLib.Entities.Cfd40;
using CFDLib.Entities.Complementos.Nomina12;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    internal static class CLS_CfdiXml
    {
        public static readonly XNamespace Cfdi = "http://www.sat.gob.mx/cfd/4";
        public static readonly XNamespace Nomina = "http://www.sat.gob.mx/nomina12";
        public static readonly XNamespace Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";

        private static string Amount(decimal Value) { return Value.ToString("0.00", CultureInfo.InvariantCulture); }

        /// An element with the attributes that have a value (name/value pairs).
        private static XElement Node(XName Name, params object[] NamesAndValues)
        {
            var element = new XElement(Name);
            for (int i = 0; i < NamesAndValues.Length; i += 2)
            {
                object value = NamesAndValues[i + 1];
                if (value is decimal) value = Amount((decimal)value);
                if (value != null && value.ToString() != "") element.SetAttributeValue((string)NamesAndValues[i], value);
            }
            return element;
        }

        public static XDocument Build(Comprobante C)
        {
            var root = Node(Cfdi + "Comprobante", "Version", C.Version, "Serie", C.Serie, "Folio", C.Folio,
                "Fecha", C.Fecha.ToString("yyyy-MM-ddTHH:mm:ss"), "Sello", "", "FormaPago", C.FormaPago, "SubTotal", C.SubTotal,
                "Descuento", C.Descuento, "Moneda", C.Moneda, "Total", C.Total, "TipoDeComprobante", C.TipoDeComprobante,
                "Exportacion", C.ExportacionSAT, "MetodoPago", C.MetodoPago, "LugarExpedicion", C.LugarExpedicion);
            root.Add(new XAttribute(XNamespace.Xmlns + "cfdi", Cfdi), new XAttribute(XNamespace.Xmlns + "nomina12", Nomina), new XAttribute(XNamespace.Xmlns + "tfd", Tfd));
            if (C.CfdiRelacionados != null && !string.IsNullOrEmpty(C.CfdiRelacionados.TipoRelacion))
                root.Add(Node(Cfdi + "CfdiRelacionados", "TipoRelacion", C.CfdiRelacionados.TipoRelacion)
                    .AddAll((C.CfdiRelacionados.CfdiRelacionado ?? new List<CfdiRelacionado>()).Select(r => Node(Cfdi + "CfdiRelacionado", "UUID", r.UUID))));
            if (C.Emisor != null) root.Add(Node(Cfdi + "Emisor", "Rfc", C.Emisor.Rfc, "Nombre", C.Emisor.Nombre, "RegimenFiscal", C.Emisor.RegimenFiscal));
            if (C.Receptor != null) root.Add(Node(Cfdi + "Receptor", "Rfc", C.Receptor.Rfc, "Nombre", C.Receptor.Nombre, "DomicilioFiscalReceptor", C.Receptor.DomicilioFiscalReceptor,
                "RegimenFiscalReceptor", C.Receptor.RegimenFiscalReceptor, "UsoCFDI", C.Receptor.UsoCFDI));
            if (C.Conceptos != null) root.Add(new XElement(Cfdi + "Conceptos", C.Conceptos.Concepto.Select(c => Node(Cfdi + "Concepto", "ClaveProdServ", c.ClaveProdServ,
                "Cantidad", c.Cantidad.ToString("0", CultureInfo.InvariantCulture), "ClaveUnidad", c.ClaveUnidad, "Descripcion", c.Descripcion, "ValorUnitario", c.ValorUnitario,
                "Importe", c.Importe, "Descuento", c.Descuento, "ObjetoImp", c.ObjetoImpuesto))));
            var complemento = new XElement(Cfdi + "Complemento");
            if (C.Complemento != null && C.Complemento.NominaEntity12 != null)
                foreach (NominaEntity n in C.Complemento.NominaEntity12) complemento.Add(Build(n));
            root.Add(complemento);
            return new XDocument(new XDeclaration("1.0", "utf-8", null), root);
        }

        private static XElement AddAll(this XElement Element, IEnumerable<XElement> Children)
        {
            Element.Add(Children);
            return Element;
        }

        private static XElement Build(NominaEntity N)
        {
            var nomina = Node(Nomina + "Nomina", "Version", "1.2", "TipoNomina", N.TipoNomina, "FechaPago", N.FechaPago, "FechaInicialPago", N.FechaInicialPago,
                "FechaFinalPago", N.FechaFinalPago, "NumDiasPagados", N.NumDiasPagados.ToString("0.###", CultureInfo.InvariantCulture),
                "TotalPercepciones", N.TotalPercepciones, "TotalDeducciones", N.TotalDeducciones, "TotalOtrosPagos", N.TotalOtrosPagos);
            XElement emisor = N.Emisor == null ? null : Node(Nomina + "Emisor", "Curp", N.Emisor.Curp, "RegistroPatronal", N.Emisor.RegistroPatronal, "RfcPatronOrigen", N.Emisor.RfcPatronOrigen);
            if (emisor != null && emisor.HasAttributes) nomina.Add(emisor);
            var r = N.Receptor ?? new ReceptorEntity();
            nomina.Add(Node(Nomina + "Receptor", "Curp", r.Curp, "NumSeguridadSocial", r.NumSeguridadSocial, "FechaInicioRelLaboral", r.FechaInicioRelLaboral,
                "Antigüedad", r.Antiguedad, "TipoContrato", r.TipoContrato, "Sindicalizado", r.Sindicalizado, "TipoJornada", r.TipoJornada, "TipoRegimen", r.TipoRegimen,
                "NumEmpleado", r.NumEmpleado, "Departamento", r.Departamento, "Puesto", r.Puesto, "RiesgoPuesto", r.RiesgoPuesto, "PeriodicidadPago", r.PeriodicidadPago,
                "Banco", r.Banco, "CuentaBancaria", r.CuentaBancaria, "SalarioBaseCotApor", r.SalarioBaseCotApor, "SalarioDiarioIntegrado", r.SalarioDiarioIntegrado, "ClaveEntFed", r.ClaveEntFed));
            if (N.Percepciones != null && N.Percepciones.Percepciones.Count > 0)
                nomina.Add(Node(Nomina + "Percepciones", "TotalSueldos", N.Percepciones.TotalSueldos, "TotalSeparacionIndemnizacion", N.Percepciones.TotalSeparacionIndemnizacion,
                    "TotalJubilacionPensionRetiro", N.Percepciones.TotalJubilacionPensionRetiro, "TotalGravado", N.Percepciones.TotalGravado, "TotalExento", N.Percepciones.TotalExento)
                    .AddAll(N.Percepciones.Percepciones.Select(p => Node(Nomina + "Percepcion", "TipoPercepcion", p.TipoPercepcion, "Clave", p.Clave, "Concepto", p.Concepto,
                        "ImporteGravado", p.ImporteGravado, "ImporteExento", p.ImporteExento))));
            if (N.Deducciones != null && N.Deducciones.Deducciones.Count > 0)
                nomina.Add(Node(Nomina + "Deducciones", "TotalOtrasDeducciones", N.Deducciones.TotalOtrasDeducciones, "TotalImpuestosRetenidos", N.Deducciones.TotalImpuestosRetenidos)
                    .AddAll(N.Deducciones.Deducciones.Select(d => Node(Nomina + "Deduccion", "TipoDeduccion", d.TipoDeduccion, "Clave", d.Clave, "Concepto", d.Concepto, "Importe", d.Importe))));
            if (N.OtrosPagos != null && N.OtrosPagos.Count > 0)
                nomina.Add(new XElement(Nomina + "OtrosPagos", N.OtrosPagos.Select(o => Node(Nomina + "OtroPago", "TipoOtroPago", o.TipoOtroPago, "Clave", o.Clave, "Concepto", o.Concepto, "Importe", o.Importe).AddAll(new[] {
                    o.SubsidioAlEmpleo == null ? null : Node(Nomina + "SubsidioAlEmpleo", "SubsidioCausado", o.SubsidioAlEmpleo.SubsidioCausado),
                    o.CompensacionSaldosAFavor == null ? null : Node(Nomina + "CompensacionSaldosAFavor", "SaldoAFavor", o.CompensacionSaldosAFavor.SaldoAFavor, "Año", o.CompensacionSaldosAFavor.Anio, "RemanenteSalFav", o.CompensacionSaldosAFavor.RemanenteSalFav) }))));
            return nomina;
        }

        /// The stand-in PAC's seal: adds the tfd:TimbreFiscalDigital to the complement.
        public static void AddTimbre(XDocument Document, string UUID, DateTime FechaTimbrado, string NoCertificadoSAT, string SelloSAT, string RfcProvCertif)
        {
            XElement root = Document.Root;
            XElement complemento = root.Element(Cfdi + "Complemento");
            if (complemento == null) root.Add(complemento = new XElement(Cfdi + "Complemento"));
            complemento.Add(Node(Tfd + "TimbreFiscalDigital", "Version", "1.1", "UUID", UUID, "FechaTimbrado", FechaTimbrado.ToString("yyyy-MM-ddTHH:mm:ss"),
                "RfcProvCertif", RfcProvCertif, "SelloCFD", (string)root.Attribute("Sello"), "NoCertificadoSAT", NoCertificadoSAT, "SelloSAT", SelloSAT));
        }

        public static XElement Timbre(XDocument Document)
        {
            return Document.Descendants().FirstOrDefault(e => e.Name.LocalName == "TimbreFiscalDigital");
        }

        public static XElement Child(XDocument Document, string LocalName)
        {
            return Document.Root.Elements().FirstOrDefault(e => e.Name.LocalName == LocalName);
        }

        public static string Attribute(XElement Element, string Name)
        {
            return Element == null ? "" : (string)Element.Attributes().FirstOrDefault(a => string.Equals(a.Name.LocalName, Name, StringComparison.OrdinalIgnoreCase)) ?? "";
        }

        public static decimal Decimal(XElement Element, string Name)
        {
            string value = Attribute(Element, Name);
            return value == "" ? 0m : decimal.Parse(value, CultureInfo.InvariantCulture);
        }
    }
}
