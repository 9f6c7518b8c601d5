-- Stand-in schema of the Facturak product's outside services (DESIGN.md "Stand-ins"). Facturak's own
-- books (eFact_Series, eFact_QRCode, eFact_GeneralConfig, …, the SAT catalogues and the monthly
-- eFact_Cfds{yyyyMM} documents) are created by the module install through CLS_BookStructure.

-- The stamped CFDIs of the PAC stand-in, also read by the SAT status query stand-in: stamping adds
-- a UUID as Vigente with its TimbreFiscalDigital, cancelling marks it Cancelado.
create table pac_cfdi (
    uuid varchar(36) primary key,
    rfcemisor varchar(13) not null,
    rfcreceptor varchar(13) not null,
    total decimal(18,6) not null,
    fechatimbrado timestamp not null,
    nocertificadosat varchar(20) not null,
    sellosat text not null,
    estado varchar(20) not null,
    estatuscancelacion varchar(50),
    motivo varchar(5),
    foliosustitucion varchar(36),
    fechacancelacion timestamp,
    acuse text
);

-- Facturak permissions of the suite's users (permiso: CLS_PERMISOS.ePermissionType value).
create table efact_permisos (
    usuario varchar(100) not null,
    permiso int not null,
    primary key (usuario, permiso)
);

-- Guardata (the recibonet_guardata database; created in every database of the set-up): the CFDIs
-- recorded there, their XML, taxes and the log of the imports.
create table gmaestra (
    id serial primary key,
    uuid varchar(36) not null,
    serie varchar(25),
    folio varchar(40),
    origen varchar(20),
    rfc varchar(13),
    nombre varchar(300),
    fechafacturacion timestamp,
    fechatimbrado timestamp,
    subtotal decimal(18,6),
    iva decimal(18,6),
    total decimal(18,6),
    formadepago varchar(5),
    metododepago varchar(5),
    cancelado int not null default 0,
    informacion varchar(500),
    xml text
);

create table gcomprobante (
    id serial primary key,
    idgmaestra int not null,
    version varchar(10),
    xml text
);

create table gtraslados (
    id serial primary key,
    idgmaestra int not null,
    impuesto varchar(5),
    importe decimal(18,6)
);

create table gretenciones (
    id serial primary key,
    idgmaestra int not null,
    impuesto varchar(5),
    importe decimal(18,6)
);

create table gbitacora (
    id serial primary key,
    evento varchar(100),
    fechadeevento timestamp,
    fechaimportacion timestamp,
    filename varchar(300),
    idgmaestra int,
    origen varchar(20),
    usuario varchar(100),
    xml text,
    message text
);

create table gconfig (
    id serial primary key,
    autoimportclient int not null default 0,
    autoimportsupplier int not null default 0,
    autoimporttrabajador int not null default 0,
    autoimportproducts int not null default 0,
    autoimportsupplierproducts int not null default 0,
    autoimporttrabajadorproducts int not null default 0
);
