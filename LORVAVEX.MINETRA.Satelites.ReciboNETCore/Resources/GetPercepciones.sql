-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Percepciones (nomina12:Percepcion) del CFDI timbrado de un recibo.
create or replace function RPT_USP_GetPercepciones(pComprobanteId integer, pComprobanteBookId integer)
returns table (TipoPercepcion text, Clave text, Concepto text, ImporteGravado numeric, ImporteExento numeric) as $$
declare xDoc xml;
begin
    execute format('select xmlparse(document cfdxml) from dbenc%s where num_doc = $1', pComprobanteBookId) into xDoc using pComprobanteId;
    return query
        select array_to_string(xpath('/*/@TipoPercepcion', p), ''), array_to_string(xpath('/*/@Clave', p), ''),
               array_to_string(xpath('/*/@Concepto', p), ''), nullif(array_to_string(xpath('/*/@ImporteGravado', p), ''), '')::numeric,
               nullif(array_to_string(xpath('/*/@ImporteExento', p), ''), '')::numeric
        from unnest(xpath('//*[local-name()="Percepcion"]', xDoc)) p;
end $$ language plpgsql;
