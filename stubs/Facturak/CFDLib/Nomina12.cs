// Stand-in for CFDLib's Nómina 1.2 complement entities (CFDLib.Entities.Complementos.Nomina12),
// filled by the receipt generation and totalled by CLS_ReciboBAL.CalcularTotales.
using System.Collections.Generic;

namespace CFDLib.Entities.Complementos.Nomina12
{
    public class NominaEntity
    {
        public string TipoNomina { get; set; }
        public string FechaPago { get; set; }
        public string FechaInicialPago { get; set; }
        public string FechaFinalPago { get; set; }
        public decimal NumDiasPagados { get; set; }
        public decimal TotalPercepciones { get; set; }
        public decimal TotalDeducciones { get; set; }
        public decimal TotalOtrosPagos { get; set; }
        public decimal Total { get; set; }
        public EmisorEntity Emisor { get; set; } = new EmisorEntity();
        public ReceptorEntity Receptor { get; set; } = new ReceptorEntity();
        public PercepcionesEntity Percepciones { get; set; } = new PercepcionesEntity();
        public DeduccionesEntity Deducciones { get; set; } = new DeduccionesEntity();
        public List<OtroPagoEntity> OtrosPagos { get; set; } = new List<OtroPagoEntity>();
    }

    public class EmisorEntity
    {
        public string Curp { get; set; }
        public string RegistroPatronal { get; set; }
        public string RfcPatronOrigen { get; set; }
    }

    public class ReceptorEntity
    {
        public string Curp { get; set; }
        public string NumSeguridadSocial { get; set; }
        public string FechaInicioRelLaboral { get; set; }
        public string Antiguedad { get; set; }
        public string TipoContrato { get; set; }
        public string Sindicalizado { get; set; }
        public string TipoJornada { get; set; }
        public string TipoRegimen { get; set; }
        public string NumEmpleado { get; set; }
        public string Departamento { get; set; }
        public string Puesto { get; set; }
        public string RiesgoPuesto { get; set; }
        public string PeriodicidadPago { get; set; }
        public string Banco { get; set; }
        public string CuentaBancaria { get; set; }
        public decimal SalarioBaseCotApor { get; set; }
        public decimal SalarioDiarioIntegrado { get; set; }
        public string ClaveEntFed { get; set; }
    }

    public class PercepcionesEntity
    {
        public List<PercepcionEntity> Percepciones { get; set; } = new List<PercepcionEntity>();
        public decimal TotalSueldos { get; set; }
        public decimal TotalSeparacionIndemnizacion { get; set; }
        public decimal TotalJubilacionPensionRetiro { get; set; }
        public decimal TotalGravado { get; set; }
        public decimal TotalExento { get; set; }
    }

    public class PercepcionEntity
    {
        public string TipoPercepcion { get; set; }
        public string Clave { get; set; }
        public string Concepto { get; set; }
        public decimal ImporteGravado { get; set; }
        public decimal ImporteExento { get; set; }
    }

    public class DeduccionesEntity
    {
        public List<DeduccionEntity> Deducciones { get; set; } = new List<DeduccionEntity>();
        public decimal TotalOtrasDeducciones { get; set; }
        public decimal TotalImpuestosRetenidos { get; set; }
    }

    public class DeduccionEntity
    {
        public string TipoDeduccion { get; set; }
        public string Clave { get; set; }
        public string Concepto { get; set; }
        public decimal Importe { get; set; }
    }

    public class OtroPagoEntity
    {
        public string TipoOtroPago { get; set; }
        public string Clave { get; set; }
        public string Concepto { get; set; }
        public decimal Importe { get; set; }
        public SubsidioAlEmpleoEntity SubsidioAlEmpleo { get; set; }
        public CompensacionSaldosAFavorEntity CompensacionSaldosAFavor { get; set; }
    }

    public class SubsidioAlEmpleoEntity
    {
        public decimal SubsidioCausado { get; set; }
    }

    public class CompensacionSaldosAFavorEntity
    {
        public decimal SaldoAFavor { get; set; }
        public short Anio { get; set; }
        public decimal RemanenteSalFav { get; set; }
    }
}
