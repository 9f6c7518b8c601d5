-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Horas extra (nomina12:HorasExtra) del CFDI timbrado de un recibo.
create or replace function RPT_USP_GetHorasExtra(pComprobanteId integer, pComprobanteBookId integer)
returns table (Dias text, TipoHoras text, HorasExtra text, ImportePagado numeric) as $$
declare xDoc xml;
begin
    execute format('select xmlparse(document cfdxml) from dbenc%s where num_doc = $1', pComprobanteBookId) into xDoc using pComprobanteId;
    return query
        select array_to_string(xpath('/*/@Dias', h), ''), array_to_string(xpath('/*/@TipoHoras', h), ''),
               array_to_string(xpath('/*/@HorasExtra', h), ''), nullif(array_to_string(xpath('/*/@ImportePagado', h), ''), '')::numeric
        from unnest(xpath('//*[local-name()="HorasExtra"]', xDoc)) h;
end $$ language plpgsql;
