-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Datos generales de la nomina (nomina12:Nomina) del CFDI timbrado de un recibo.
create or replace function RPT_USP_GetTipoNomina(pComprobanteId integer, pComprobanteBookId integer)
returns table (TipoNomina text, FechaPago text, FechaInicialPago text, FechaFinalPago text, NumDiasPagados text) as $$
declare xDoc xml;
begin
    execute format('select xmlparse(document cfdxml) from dbenc%s where num_doc = $1', pComprobanteBookId) into xDoc using pComprobanteId;
    return query
        select array_to_string(xpath('/*/@TipoNomina', n), ''), array_to_string(xpath('/*/@FechaPago', n), ''),
               array_to_string(xpath('/*/@FechaInicialPago', n), ''), array_to_string(xpath('/*/@FechaFinalPago', n), ''),
               array_to_string(xpath('/*/@NumDiasPagados', n), '')
        from unnest(xpath('//*[local-name()="Nomina"]', xDoc)) n;
end $$ language plpgsql;
