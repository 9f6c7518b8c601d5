-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Deducciones (nomina12:Deduccion) del CFDI timbrado de un recibo.
create or replace function USP_RPT_GetDeducciones(pComprobanteId integer, pComprobanteBookId integer)
returns table (TipoDeduccion text, Clave text, Concepto text, Importe numeric) as $$
declare xDoc xml;
begin
    execute format('select xmlparse(document cfdxml) from dbenc%s where num_doc = $1', pComprobanteBookId) into xDoc using pComprobanteId;
    return query
        select array_to_string(xpath('/*/@TipoDeduccion', d), ''), array_to_string(xpath('/*/@Clave', d), ''),
               array_to_string(xpath('/*/@Concepto', d), ''), nullif(array_to_string(xpath('/*/@Importe', d), ''), '')::numeric
        from unnest(xpath('//*[local-name()="Deduccion"]', xDoc)) d;
end $$ language plpgsql;
