-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Incapacidades (nomina12:Incapacidad) del CFDI timbrado de un recibo.
create or replace function RPT_USP_GetIncapacidad(pComprobanteId integer, pComprobanteBookId integer)
returns table (DiasIncapacidad text, TipoIncapacidad text, ImporteMonetario text) as $$
declare xDoc xml;
begin
    execute format('select xmlparse(document cfdxml) from dbenc%s where num_doc = $1', pComprobanteBookId) into xDoc using pComprobanteId;
    return query
        select array_to_string(xpath('/*/@DiasIncapacidad', i), ''), array_to_string(xpath('/*/@TipoIncapacidad', i), ''),
               array_to_string(xpath('/*/@ImporteMonetario', i), '')
        from unnest(xpath('//*[local-name()="Incapacidad"]', xDoc)) i;
end $$ language plpgsql;
