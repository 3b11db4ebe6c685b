-- The data that each test starts from, and that the example runs with: one agency, two clients,
-- a property with three sub-properties, three contracts and the catalogues. The rows numbered 0 are
-- placeholders that no list or search returns.
TRUNCATE eClient, Inmobiliarias, Inmuebles, Subinmuebles, Contratos, Inst_Monetario, ConfiguracionGeneral,
         Pagos, PagosDetalle, MovimientosContrato, Usos_Inmuebles, Tipos_Contratos, Recibos, RecibosDetalle,
         EstatusSAT RESTART IDENTITY;

INSERT INTO eClient (RazonSocial, NombreComercial, RFC) VALUES
    ('Comercializadora del Norte SA de CV', 'Comercial Norte', 'CNO010101AB1'),
    ('Ana Lopez Perez', 'Ana Lopez', 'LOPA800101XY2');
INSERT INTO eClient (NUM_DOC, RazonSocial) VALUES (0, 'Plantilla');

INSERT INTO Inmobiliarias (Clave, Nombre, Abreviacion, Calle, Numero, Colonia, RFC, Telefono, Web,
                           eMinetra, pMinetra, sMinetra, Proyecto, Serie) VALUES
    ('INC', 'Inmobiliaria Centro', 'IC', 'Av. Juarez', '100', 'Centro', 'ICE990101AA1', '555-0100',
     'centro.example', 'e', 'p', 's', 'Rentas', 'A');
INSERT INTO Inmobiliarias (NUM_DOC, Nombre) VALUES (0, 'Plantilla');

INSERT INTO Inmuebles (Clave, Clave_Inmobiliaria, Descripcion, Direccion) VALUES
    ('EJ', 1, 'Edificio Juarez', 'Av. Juarez 100');
INSERT INTO Inmuebles (NUM_DOC, Descripcion) VALUES (0, 'Plantilla');

INSERT INTO Subinmuebles (Clave, Clave_Inmobiliaria, Clave_Inmueble, Descripcion, Direccion, Numero_Predial,
                          Area_Construccion, Precio, NumeroContrato, OcupacionMultiple) VALUES
    ('D101', 1, 1, 'Departamento 101', 'Av. Juarez 100-101', '0012345', 80.5, 9000, 1, 0),
    ('D102', 1, 1, 'Departamento 102', 'Av. Juarez 100-102', '0012346', 80.5, 9000, NULL, 0),
    ('EST', 1, 1, 'Estacionamiento', 'Av. Juarez 100', NULL, NULL, 500, 3, 1);
INSERT INTO Subinmuebles (NUM_DOC, Descripcion) VALUES (0, 'Plantilla');

-- Contract 1 is active on Departamento 101 and has a lawsuit; contract 2 is inactive, without a
-- lawsuit, and names a sub-property that does not exist; contract 3, of the second client, is active
-- on the parking, which several contracts may take.
INSERT INTO Contratos (K_Inmobiliaria, NivelDeCredito, K_TipoContrato, K_Contacto, F_InicioContrato,
                       F_FinalContrato, K_SubInmueble, K_UsoInmueble, Deposito, Renta, Estatus2,
                       ContratoFisico, K_Tipo_Iva, ConceptoCobro, ExpDem, UsoCFDI) VALUES
    (1, '3A', 1, 1, '2026-01-01', '2026-12-31', 1, 1, 10000, 10000, 1, 'CF-001', 16, 1, 'EXP-15/2026', 'G03'),
    (1, NULL, 1, 1, '2025-01-01', '2025-12-31', 99, 1, 5000, 5000, 0, 'CF-002', 16, 1, '  ', 'G03'),
    (1, NULL, 1, 2, '2026-06-01', '2027-05-31', 3, 2, 500, 500, 1, 'CF-003', 16, 2, NULL, 'G03');

INSERT INTO Inst_Monetario (Clave, Descripcion, Tipo, ClaveSAT, PUE, PPD) VALUES
    ('EF', 'Efectivo', 'E', '01', 1, 0),
    ('TR', 'Transferencia', 'T', '03', 1, 1),
    ('CH', 'Cheque', 'C', '02', 0, 1);
INSERT INTO Inst_Monetario (NUM_DOC, Descripcion, PUE, PPD) VALUES (0, 'Plantilla', 1, 1);

INSERT INTO ConfiguracionGeneral (FactRecViejos, UltActInteres) VALUES (1, '2026-11-30');
INSERT INTO MovimientosContrato (NumeroContrato) VALUES (1);
INSERT INTO Usos_Inmuebles (Uso) VALUES ('Habitacional'), ('Comercial');
INSERT INTO Usos_Inmuebles (NUM_DOC, Uso) VALUES (0, 'Plantilla');
INSERT INTO Tipos_Contratos (Clave, Descripcion, Duracion_Anos, IVA) VALUES ('HAB', 'Habitacional anual', 1, 16);
INSERT INTO Tipos_Contratos (NUM_DOC, Descripcion) VALUES (0, 'Plantilla');
