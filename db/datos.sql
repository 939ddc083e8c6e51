-- Sample data to try every job: company 1; two users of different groups and roles who sign in
-- through the sign-in stand-in (ingreso.axd?usuario=coordinador or ?usuario=tecnico), and a third
-- user who creates requisitions.
insert into seg_grupo values (1, 'Mantenimiento', 1), (2, 'Taller', 1);
insert into seg_rol values (1, 'Coordinador', 1), (2, 'Técnico', 1);
insert into seg_usuario values
    (1, 'coordinador', 'Carlos Rojas', 1, 1, 1, 1),
    (2, 'tecnico', 'Ana Pérez', 2, 2, 1, 1),
    (3, 'almacen', 'Luis Gómez', 2, 2, 1, 1);
insert into seg_permiso values
    (1, 1, 'cat_catalogo_repuesto', 'crear', 0),
    (2, 1, 'doc_itemDocumento', 'borrarLinea', 3),
    (3, 2, 'doc_itemDocumento', 'borrarLinea', 2);

insert into ter_tercero values (1, 'Textiles Andinos S.A.', 1), (2, 'Lácteos del Valle Ltda.', 1);
insert into ter_sucursal values (1, 1, 'Planta Norte', 1), (2, 2, 'Planta Sur', 1);
insert into equ_equipo values (1, 'Compresor C-12', 1), (2, 'Caldera B-3', 1), (3, 'Montacargas M-1', 1);

insert into gen_familia values (1, 'Rodamientos', 1), (2, 'Filtros', 1), (3, 'Transmisión', 1);
insert into gen_bodega values (1, 'Bodega principal', 1), (2, 'Bodega taller', 1);
insert into cat_marca values (1, 'SKF', 1), (2, 'Mann', 1), (3, 'Gates', 1);
insert into cat_tipoCatalogo values (1, 'Repuestos', 1, 1), (2, 'Servicios', 0, 1);
insert into cat_subtipoCatalogo values (1, 'Rodamientos', 1, 1), (2, 'Mano de obra', 2, 1), (3, 'Repuestos', 1, 1);
insert into cat_catalogo values
    (1, 'Rodamiento 6204', 'SKF6204', 'ROD-6204', 1, 1, 1, 25000, 1, 1),
    (2, 'Rodamiento 6305', 'SKF6305', 'ROD-6305', 1, 1, 1, 32000, 1, 1),
    (3, 'Filtro de aceite', 'W712', 'FIL-0101', 3, 2, 2, 18000, 1, 1),
    (4, 'Correa en V A42', 'A42', 'COR-A42', 3, 3, 3, 15000, 1, 1),
    (5, 'Revisión de rodamientos', 'SRV-ROD', 'SER-0001', 2, 1, 1, 80000, 1, 1),
    (6, 'Mantenimiento preventivo', 'MP-01', 'SER-0002', 2, 1, 1, 120000, 1, 1),
    (7, 'Grasa de litio', 'GL-1', 'LUB-0001', 3, 1, 1, 9000, 1, 1);
insert into cat_catalogo_bodega values
    (1, 1, 1, 10, 1), (2, 1, 2, 4, 1), (3, 1, 2, 7, 0), (4, 2, 1, 3, 1), (5, 3, 2, 5, 1);
insert into cat_listaPrecio values (1, 'Mayorista', 1), (2, 'Distribuidor', 1);
insert into cat_catalogo_listaPrecio values (1, 1, 1, 23000, 1), (2, 1, 2, 21500, 1), (3, 3, 1, 16500, 1);

insert into doc_tipoDocumento values (1, 'Orden de trabajo', 0, 0, 1), (2, 'Cotización', 0, 0, 1), (3, 'Requisición', 1, 1, 1);
insert into doc_estadoTipoDocumento values
    (1, 3, 'Abierta', 'ABI', 1, 1), (2, 3, 'Aprobada', 'APR', 2, 1), (3, 3, 'Cerrada', 'CER', 3, 1),
    (4, 3, 'Cancelada', 'CAN', 4, 1), (5, 1, 'Abierta', 'ABI', 1, 1), (6, 2, 'Abierta', 'ABI', 1, 1);
insert into doc_incoterm values (1, 'EXW', 1), (2, 'FOB', 1), (3, 'CIF', 1);

-- Work orders, all coordinated by user 1: OT 100 and 101 have schedule entries (users of groups 1
-- and 2, on 2026-12-10 and 2026-12-11), OT 102 has none, OT 103 is inactive.
insert into doc_documento values
    (1, 1, 'OT', 100, '2026-11-20 00:00:00', 0, 1, 1, 5, 0, 0, 1, 1),
    (2, 1, 'OT', 101, '2026-11-21 00:00:00', 0, 2, 2, 5, 0, 0, 1, 1),
    (3, 1, 'OT', 102, '2026-11-22 00:00:00', 0, 1, 1, 5, 0, 0, 1, 1),
    (4, 1, 'OT', 103, '2026-11-23 00:00:00', 0, 2, 2, 5, 0, 0, 1, 1);
insert into [doc_documento.ot] values (1, 1, 1, 1), (2, 2, 1, 1), (3, 3, 1, 1), (4, 1, 1, 0);
insert into ort_programacion values
    (1, 1, 1, '2026-12-10 08:00:00'), (2, 2, 2, '2026-12-11 09:00:00'), (3, 4, 1, '2026-12-10 10:00:00');

-- Requisitions of those OTs (RQ 4 is closed), and a quotation of OT 100.
insert into doc_documento values
    (11, 3, 'RQ', 1, '2026-12-01 00:00:00', 1, 1, 1, 1, 107000, 0, 1, 1),
    (12, 3, 'RQ', 2, '2026-12-02 00:00:00', 1, 1, 1, 2, 79000, 0, 2, 1),
    (13, 3, 'RQ', 3, '2026-12-03 00:00:00', 2, 2, 2, 1, 65000, 0, 3, 1),
    (14, 3, 'RQ', 4, '2026-12-04 00:00:00', 1, 1, 1, 3, 25000, 0, 1, 1),
    (15, 3, 'RQ', 5, '2026-12-05 00:00:00', 3, 1, 1, 1, 0, 0, 1, 1),
    (16, 3, 'RQ', 6, '2026-12-06 00:00:00', 4, 2, 2, 1, 0, 0, 1, 1),
    (21, 2, 'COT', 1, '2026-12-07 00:00:00', 1, 1, 1, 6, 170000, 0, 1, 1);
-- Lines: (id, document, item, catalogue, warehouse, planned qty, planned price, real qty, real
-- price, urgent, incoterm, upper line, creator, company).
insert into doc_itemDocumento values
    (1, 11, 'Rodamiento 6204', 1, 1, 2, 25000, 0, 0, 1, 2, 0, 1, 1),
    (2, 11, 'Grasa de litio', 7, 1, 1, 9000, 0, 0, 0, 0, 1, 1, 1),
    (3, 11, 'Filtro de aceite', 3, 1, 1, 18000, 0, 0, 0, 3, 0, 1, 1),
    (4, 11, 'Correa en V A42', 4, 1, 2, 15000, 0, 0, 0, 1, 1, 1, 1),
    (5, 12, 'Rodamiento 6204', 1, 2, 1, 25000, 0, 0, 0, 0, 0, 2, 1),
    (6, 12, 'Filtro de aceite', 3, 2, 3, 18000, 1, 18000, 0, 0, 0, 2, 1),
    (7, 13, 'Rodamiento 6305', 2, 1, 1, 32000, 0, 0, 0, 0, 0, 3, 1),
    (8, 13, 'Grasa de litio', 7, 1, 2, 9000, 0, 0, 0, 0, 7, 3, 1),
    (9, 13, 'Correa en V A42', 4, 1, 1, 15000, 0, 0, 0, 0, 0, 3, 1),
    (10, 14, 'Rodamiento 6204', 1, 1, 1, 25000, 0, 0, 0, 0, 0, 1, 1),
    (11, 21, 'Mantenimiento preventivo', 6, 0, 1, 120000, 0, 0, 0, 0, 0, 1, 1),
    (12, 21, 'Rodamiento 6204', 1, 0, 2, 25000, 0, 0, 0, 0, 0, 1, 1);
