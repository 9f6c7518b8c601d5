-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Recibos timbrados y vigentes cuya fecha de pago cae en el periodo; Sucursal y TipoNomina vacios no
-- filtran. @Tipo, @Empresa, @Periodo y @ORIGEN no tienen campo en erecibos.
select distinct NumEmpleado, RFC, RazonSocial, Sucursal, TipoNomina, FechaPago, ClaveNomina, ConceptoPago, Series_Folios,
       UUID, Total, ComprobanteId, ComprobanteBookId
from erecibos
where procesado = 1 and coalesce(IsCanceled, 0) = 0
  and cast(FechaPago as date) between @FechaInicio and @FechaFinal
  and (@Sucursal = '' or Sucursal = @Sucursal) and (@TipoNomina = '' or TipoNomina = @TipoNomina)
