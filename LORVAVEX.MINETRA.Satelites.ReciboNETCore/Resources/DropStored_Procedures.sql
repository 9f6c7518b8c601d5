-- Written for PostgreSQL, the stand-in that runs the module's database here (not SQL Server T-SQL).
-- Drops the module's report functions so that the install creates them again from resources.
drop function if exists USP_RPT_GetDeducciones(integer, integer);
drop function if exists RPT_USP_GetPercepciones(integer, integer);
drop function if exists RPT_USP_GetIncapacidad(integer, integer);
drop function if exists RPT_USP_GetHorasExtra(integer, integer);
drop function if exists RPT_USP_GetTipoNomina(integer, integer);
drop function if exists USP_RPT_GetConceptos(integer);
