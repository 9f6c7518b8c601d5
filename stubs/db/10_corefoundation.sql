-- Stand-in schema of the suite's own tables (LORVAVEX.MINETRA.CoreFoundation), in their plainest
-- form: the books registry, the module (satellite) registry, reports, attached files, menus,
-- ribbon and client settings. Book header tables (dbENC{n}, or plain ones like erecibos) are
-- created by the module install (CLS_AssemblyStructure / CLS_BookStructure.Create).

-- Books registry: cve_bloq is the book id, des_bloq its name, fol_act its next document number.
create table dbconf_bloq (
    cve_bloq int primary key,
    des_bloq varchar(100) not null,
    fol_act int not null default 1,
    estatus char(1) not null default 'A',
    descripcion varchar(255),
    propietario varchar(100)
);

-- Header table of each book (tab_enc: DBENC{cve_bloq}, or the plain table of a module book).
create table dbmaestra (
    cve_bloq int primary key,
    tab_enc varchar(100) not null
);

-- Installed modules of the suite.
create table esatelites (
    id serial primary key,
    name varchar(100) not null,
    description varchar(255),
    url varchar(500),
    icon bytea
);

-- Reports (reporttype 0 Sql, 1 eFactReporteTSQL, 2 Rpt with its Crystal file) and their
-- questions in parameter order.
create table ereports (
    id serial primary key,
    name varchar(100) not null,
    description varchar(500),
    reporttype int not null default 0,
    sqlstatement text,
    reportfile bytea,
    actualizarporchk int not null default 1
);

create table ereportquestions (
    id serial primary key,
    reportid int not null,
    orden int not null,
    filtername varchar(100),
    filterprompt varchar(100),
    fieldtype varchar(20),
    compareoperator varchar(10),
    defaultvalue varchar(255),
    obligatorio int not null default 0
);

-- Files attached to a module's operation type (e.g. the published Crystal template).
create table efileattach (
    id serial primary key,
    module varchar(50) not null,
    operationtype int not null,
    filename varchar(255),
    filesize int,
    filedata bytea
);

-- The suite's menu: items (optiontype 'ITEM') and options that start an executable.
create table estuder_menu (
    id serial primary key,
    parentid int not null,
    optionname varchar(150) not null,
    description varchar(255),
    optiontype varchar(10),
    executable varchar(255),
    arguments varchar(255),
    image bytea,
    url varchar(500),
    owner varchar(100),
    shortcut varchar(50)
);

-- The suite's ribbon: itemtype 0 category, 1 group, 2 button of menu option menuoptionid.
create table estuder_ribbon (
    id serial primary key,
    descripcion varchar(150),
    parentid int not null,
    orden int not null,
    itemtype int not null,
    menuoptionid int not null default 0
);

-- The suite's client settings.
create table estuder_config (
    backgroundimage varchar(500)
);
