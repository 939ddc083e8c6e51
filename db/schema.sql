-- Schema of the samm_mobile pages' database. SQLite stands in here for the SQL Server database of
-- the larger program: the pages' SQL ([name] quoting included) runs on it as written.
-- Booleans are "bit" and dates "datetime" (text yyyy-MM-dd HH:mm:ss), which Mono.Data.Sqlite reads
-- as Boolean and DateTime. Every list reads a view_<tabla> that carries id_empresa.

create table seg_grupo (id integer primary key, grupo text, id_empresa integer);
create table seg_rol (id integer primary key, rol text, id_empresa integer);
create table seg_usuario (id integer primary key, login text unique, nombre text, id_grupo integer, id_rol integer, active bit default 1, id_empresa integer);
-- Permission rows of a role; id_tipoDocumento scopes permissions on doc_itemDocumento.
create table seg_permiso (id integer primary key, id_rol integer, objeto text, permiso text, id_tipoDocumento integer default 0);

create table ter_tercero (id integer primary key, tercero text, id_empresa integer);
create table ter_sucursal (id integer primary key, id_tercero integer, sucursal text, id_empresa integer);
create table equ_equipo (id integer primary key, equipo text, id_empresa integer);

create table gen_familia (id integer primary key, familia text, id_empresa integer);
create table gen_bodega (id integer primary key, bodega text, id_empresa integer);
create table cat_marca (id integer primary key, marca text, id_empresa integer);
create table cat_tipoCatalogo (id integer primary key, tipoCatalogo text, afectaInventario bit default 0, id_empresa integer);
create table cat_subtipoCatalogo (id integer primary key, subtipoCatalogo text, id_tipoCatalogo integer, id_empresa integer);
create table cat_catalogo (id integer primary key, catalogo text, catalogo_codigo text, codigoInventario text,
    id_subtipoCatalogo integer, id_familia integer, id_marca integer, precioVenta real default 0,
    id_usuario_creo integer, id_empresa integer);
create table cat_catalogo_repuesto (id integer primary key, catalogo_repuesto text);
create table cat_catalogo_bodega (id integer primary key, id_catalogo integer, id_bodega integer, existencia real default 0, active bit default 1);
create table cat_listaPrecio (id integer primary key, listaPrecio text, id_empresa integer);
create table cat_catalogo_listaPrecio (id integer primary key, id_catalogo integer, id_listaPrecio integer, precioVenta real, id_empresa integer);

create table doc_tipoDocumento (id integer primary key, tipoDocumento text, mostrarBodega bit default 0, mostrarIncoterm bit default 0, id_empresa integer);
create table doc_estadoTipoDocumento (id integer primary key, id_tipoDocumento integer, estadoTipoDocumento text,
    estadoTipoDocumento_codigo text, orden integer, id_empresa integer);
create table doc_incoterm (id integer primary key, incoterm text, id_empresa integer);
-- id_documento: the document this one hangs from (a requisition's OT).
create table doc_documento (id integer primary key, id_tipoDocumento integer, prefijo text, documento_numero integer,
    fecha_fh datetime, id_documento integer default 0, id_tercero_cliente integer, id_sucursal integer,
    id_estadoTipoDocumento integer, valorPlaneado real default 0, valorReal real default 0,
    id_usuario_creo integer, id_empresa integer);
-- Work orders: what an OT adds to its doc_documento row (same id).
create table [doc_documento.ot] (id integer primary key, id_equipo integer, id_usuario_coordinador integer, active bit default 1);
create table ort_programacion (id integer primary key, [id_documento.ot] integer, id_usuario integer, desde_fh datetime);
-- Lines; top-level lines have id_itemdocumento_superior = 0.
create table doc_itemDocumento (id integer primary key, id_documento integer, itemDocumento text, id_catalogo integer,
    id_bodega integer default 0, cantidadPlaneado real default 0, valorUnitarioPlaneado real default 0,
    cantidadReal real default 0, valorUnitarioReal real default 0, esUrgente bit default 0,
    id_incoterm integer default 0, id_itemdocumento_superior integer default 0,
    id_usuario_creo integer, id_empresa integer);

create view view_seg_grupo as select * from seg_grupo;
create view view_gen_familia as select * from gen_familia;
create view view_gen_bodega as select * from gen_bodega;
create view view_cat_marca as select * from cat_marca;
create view view_cat_tipoCatalogo as select * from cat_tipoCatalogo;
create view view_doc_incoterm as select * from doc_incoterm;
create view view_doc_estadoTipoDocumento as select * from doc_estadoTipoDocumento;
create view view_cat_catalogo as
    select c.*, s.id_tipoCatalogo as cat_subtipoCatalogo_id_tipocatalogo
    from cat_catalogo c left join cat_subtipoCatalogo s on s.id = c.id_subtipoCatalogo;
create view view_cat_catalogo_listaPrecio as
    select cl.*, l.listaPrecio as cat_listaPrecio_listaPrecio
    from cat_catalogo_listaPrecio cl left join cat_listaPrecio l on l.id = cl.id_listaPrecio;
create view view_doc_itemDocumento as
    select i.*, c.codigoInventario as cat_catalogo_codigoInventario, c.id_subtipoCatalogo as cat_catalogo_id_subtipoCatalogo
    from doc_itemDocumento i left join cat_catalogo c on c.id = i.id_catalogo;
create view view_doc_documento_requisicion as
    select d.id, d.id_usuario_creo, d.id_empresa,
        d.prefijo as doc_documento_requisicion_prefijo,
        d.documento_numero as doc_documento_requisicion_documento_numero,
        d.fecha_fh as doc_documento_requisicion_fecha_fh,
        d.id_documento as doc_documento_requisicion_id_documento,
        d.id_estadoTipoDocumento as doc_documento_requisicion_id_estadoTipoDocumento,
        e.estadoTipoDocumento as doc_documento_requisicion_doc_estadoTipoDocumento_estadoTipoDocumento,
        e.estadoTipoDocumento_codigo as doc_documento_requisicion_doc_estadoTipodocumento_estadotipodocumento_codigo,
        t.tercero as doc_documento_requisicion_ter_tercero_cliente_tercero,
        s.sucursal as ter_sucursal_sucursal,
        p.prefijo as doc_documento_requisicion_doc_documento_padre_prefijo,
        p.documento_numero as doc_documento_requisicion_doc_documento_padre_documento_numero
    from doc_documento d
        left join doc_estadoTipoDocumento e on e.id = d.id_estadoTipoDocumento
        left join ter_tercero t on t.id = d.id_tercero_cliente
        left join ter_sucursal s on s.id = d.id_sucursal
        left join doc_documento p on p.id = d.id_documento
    where d.id_tipoDocumento = 3;
