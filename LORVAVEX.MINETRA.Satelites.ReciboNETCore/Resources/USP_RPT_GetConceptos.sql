-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Percepciones y deducciones de los CFDI timbrados de los recibos de un año, una fila por concepto
-- de cada recibo no cancelado (sus renglones en erecibos comparten ComprobanteId), con el mes de su
-- fecha de pago.
create or replace function USP_RPT_GetConceptos(pAnio integer)
returns table (MES integer, TIPO text, NumEmpleado text, RazonSocial text, ClaveEntFed text, TipoPercepcion_Deduccion text,
               Descripcion text, ImporteExento numeric, ImporteGravado numeric, IMPORTE numeric) as $$
declare r record; xDoc xml; sEmpleado text; sNombre text; sEntFed text;
begin
    for r in select distinct comprobanteid, comprobantebookid, cast(extract(month from fechapago) as integer) as mes from erecibos
             where coalesce(comprobanteid, 0) > 0 and coalesce(iscanceled, 0) = 0 and extract(year from fechapago) = pAnio loop
        execute format('select xmlparse(document cfdxml) from dbenc%s where num_doc = $1', r.comprobantebookid) into xDoc using r.comprobanteid;
        continue when xDoc is null;
        sEmpleado := array_to_string(xpath('//*[local-name()="Nomina"]/*[local-name()="Receptor"]/@NumEmpleado', xDoc), '');
        sEntFed := array_to_string(xpath('//*[local-name()="Nomina"]/*[local-name()="Receptor"]/@ClaveEntFed', xDoc), '');
        sNombre := array_to_string(xpath('/*/*[local-name()="Receptor"]/@Nombre', xDoc), '');
        return query
            select r.mes, 'PERCEPCION', sEmpleado, sNombre, sEntFed, array_to_string(xpath('/*/@TipoPercepcion', p), ''),
                   array_to_string(xpath('/*/@Concepto', p), ''),
                   coalesce(nullif(array_to_string(xpath('/*/@ImporteExento', p), ''), '')::numeric, 0),
                   coalesce(nullif(array_to_string(xpath('/*/@ImporteGravado', p), ''), '')::numeric, 0),
                   coalesce(nullif(array_to_string(xpath('/*/@ImporteExento', p), ''), '')::numeric, 0)
                   + coalesce(nullif(array_to_string(xpath('/*/@ImporteGravado', p), ''), '')::numeric, 0)
            from unnest(xpath('//*[local-name()="Percepcion"]', xDoc)) p
            union all
            select r.mes, 'DEDUCCION', sEmpleado, sNombre, sEntFed, array_to_string(xpath('/*/@TipoDeduccion', d), ''),
                   array_to_string(xpath('/*/@Concepto', d), ''), 0::numeric, 0::numeric,
                   coalesce(nullif(array_to_string(xpath('/*/@Importe', d), ''), '')::numeric, 0)
            from unnest(xpath('//*[local-name()="Deduccion"]', xDoc)) d;
    end loop;
end $$ language plpgsql;
