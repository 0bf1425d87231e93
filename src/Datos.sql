-- Schema of the program's Access database (Datos.accdb), for SQLite: sqlite3 Datos.accdb < Datos.sql
-- Read through the OleDb stand-in (stubs/OleDb): DATETIME columns hold ISO dates ('yyyy-MM-dd',
-- with ' HH:mm:ss' when there is a time) and come back as Date; REAL (money, amounts) as Double;
-- INTEGER (Access Long, AutoNumber) as Long; text compares ignoring case. Flags are 'SI'/'NO'.

-- Productos' number columns default to 0, as Access's Number fields do (rows inserted without them).
CREATE TABLE Productos (IdProducto TEXT COLLATE NOCASE, CodigoBarras TEXT COLLATE NOCASE, Descripcion TEXT COLLATE NOCASE,
  PrecioPublico REAL DEFAULT 0, PrecioProfesional REAL DEFAULT 0, PrecioRalvaTix REAL DEFAULT 0, PrecioSkinHouse REAL DEFAULT 0, CantStock INTEGER DEFAULT 0,
  ControlaStock TEXT COLLATE NOCASE, Proveedor TEXT COLLATE NOCASE);
CREATE INDEX ProductosId ON Productos (IdProducto);

CREATE TABLE ProductosDeposito (IdProducto TEXT COLLATE NOCASE, CodigoBarras TEXT COLLATE NOCASE, Descripcion TEXT COLLATE NOCASE,
  CantStock INTEGER, Factura TEXT COLLATE NOCASE);

CREATE TABLE MovimientosStock (Fecha DATETIME, TipoMovimiento TEXT COLLATE NOCASE, IdProducto TEXT COLLATE NOCASE,
  Descripcion TEXT COLLATE NOCASE, Cantidad INTEGER, ImporteUnitario REAL, ImporteTotal REAL, Bonificado TEXT COLLATE NOCASE,
  Factura TEXT COLLATE NOCASE, Usuario TEXT COLLATE NOCASE);

-- Column order matters: read by grid index and copied column for column into VentasEliminadas.
CREATE TABLE Ventas (IdVenta INTEGER, Fecha DATETIME, IdProducto TEXT COLLATE NOCASE, Descripcion TEXT COLLATE NOCASE,
  Cantidad INTEGER, Precio REAL, Descuento REAL, Recargo REAL, PrecioVta REAL, TipoVenta TEXT COLLATE NOCASE,
  Usuario TEXT COLLATE NOCASE, Cliente TEXT COLLATE NOCASE);
CREATE INDEX VentasId ON Ventas (IdVenta);

CREATE TABLE VentasEliminadas (IdVenta INTEGER, Fecha DATETIME, IdProducto TEXT COLLATE NOCASE, Descripcion TEXT COLLATE NOCASE,
  Cantidad INTEGER, Precio REAL, Descuento REAL, Recargo REAL, PrecioVta REAL, TipoVenta TEXT COLLATE NOCASE,
  Usuario TEXT COLLATE NOCASE, Cliente TEXT COLLATE NOCASE, Eliminada DATETIME, Usuario2 TEXT COLLATE NOCASE);

CREATE TABLE VentasPend (IdProducto TEXT COLLATE NOCASE);

CREATE TABLE PagoVentas (IdVenta INTEGER, Fecha DATETIME, Hora TEXT COLLATE NOCASE, TotalVta REAL, TotalDescuento REAL,
  TotalRecargo REAL, ImporteDescuento REAL, ImporteRecargo REAL, TotalFinal REAL, PagoEfectivo REAL, PagoMercadoPago REAL,
  PagoTarjeta REAL, TipoTarjeta TEXT COLLATE NOCASE, EntidadTarjeta TEXT COLLATE NOCASE, CuponTarjeta TEXT COLLATE NOCASE,
  CuotasTarjeta TEXT COLLATE NOCASE, ComentariosMP TEXT COLLATE NOCASE, TipoFact TEXT COLLATE NOCASE,
  NumeroFact TEXT COLLATE NOCASE, Observaciones TEXT COLLATE NOCASE);
CREATE INDEX PagoVentasId ON PagoVentas (IdVenta);

-- Column order matters: read by grid index. Cierre is 'NO', 'SI' or the closing number.
CREATE TABLE Caja (Id INTEGER PRIMARY KEY AUTOINCREMENT, IdVenta INTEGER, Fecha DATETIME, Hora TEXT COLLATE NOCASE,
  Descripcion TEXT COLLATE NOCASE, TipoCaja TEXT COLLATE NOCASE, Ingreso REAL, Egreso REAL, Cierre TEXT COLLATE NOCASE,
  Usuario TEXT COLLATE NOCASE);

CREATE TABLE CierreCaja (Cierre INTEGER, Fecha DATETIME, Hora TEXT COLLATE NOCASE, Efectivo REAL, Tarjeta REAL,
  MercadoPago REAL, Usuario TEXT COLLATE NOCASE);

CREATE TABLE Numeradores (CodCliente INTEGER, CierreCaja INTEGER);

CREATE TABLE Parametros (Licencia TEXT COLLATE NOCASE, Activo TEXT COLLATE NOCASE, Web TEXT COLLATE NOCASE, Porcentaje REAL,
  Impresora TEXT COLLATE NOCASE, IP TEXT COLLATE NOCASE, Puerto TEXT COLLATE NOCASE, Velocidad TEXT COLLATE NOCASE,
  ImpNoFiscal TEXT COLLATE NOCASE, Ticket TEXT COLLATE NOCASE, EnvioInfo TEXT COLLATE NOCASE, mailn TEXT COLLATE NOCASE,
  mailc TEXT COLLATE NOCASE, mailm TEXT COLLATE NOCASE, PuntoVta TEXT COLLATE NOCASE, Cuit TEXT COLLATE NOCASE,
  Skinhouse TEXT COLLATE NOCASE, RalvaTix TEXT COLLATE NOCASE, Nombre TEXT COLLATE NOCASE, Dir1 TEXT COLLATE NOCASE,
  Dir2 TEXT COLLATE NOCASE, Dir3 TEXT COLLATE NOCASE, IIBB TEXT COLLATE NOCASE, InicioAct TEXT COLLATE NOCASE,
  QR TEXT COLLATE NOCASE, CollectorId TEXT COLLATE NOCASE, AccessToken TEXT COLLATE NOCASE, StoreId TEXT COLLATE NOCASE);

-- Vencimiento is text, compared with Now.ToString("s").
CREATE TABLE FactElectronica (Token TEXT COLLATE NOCASE, Sign TEXT COLLATE NOCASE, Vencimiento TEXT COLLATE NOCASE);

CREATE TABLE CompAfip (Id INTEGER PRIMARY KEY AUTOINCREMENT, IdVenta TEXT COLLATE NOCASE, Fecha DATETIME,
  TipoComp TEXT COLLATE NOCASE, Neto REAL, Iva REAL, Total REAL, CAE TEXT COLLATE NOCASE, VencCAE TEXT COLLATE NOCASE,
  PuntoVta INTEGER, NumeroComp INTEGER, CodBarras TEXT COLLATE NOCASE, TipoDoc TEXT COLLATE NOCASE,
  NumDoc TEXT COLLATE NOCASE, ApellidoyNombre TEXT COLLATE NOCASE);

CREATE TABLE Clientes (CodCliente TEXT COLLATE NOCASE, DescCliente TEXT COLLATE NOCASE, Documento TEXT COLLATE NOCASE,
  DiaNacimiento INTEGER, MesNacimiento INTEGER, Celular TEXT COLLATE NOCASE, Telefono TEXT COLLATE NOCASE,
  Direccion TEXT COLLATE NOCASE, Mail TEXT COLLATE NOCASE, Observaciones TEXT COLLATE NOCASE,
  Facturacion TEXT COLLATE NOCASE, Saldo REAL);

CREATE TABLE ClientesCC (CodCliente TEXT COLLATE NOCASE, IdVenta INTEGER, Fecha DATETIME, TipoMovimiento TEXT COLLATE NOCASE,
  Importe REAL, Usuario TEXT COLLATE NOCASE);

-- Column order matters: read by grid index.
CREATE TABLE ClientesCursos (Id INTEGER PRIMARY KEY AUTOINCREMENT, CodCliente TEXT COLLATE NOCASE,
  Descripcion TEXT COLLATE NOCASE, FechaVenc DATETIME, Importe REAL, Bonificacion REAL, Total REAL, Pago TEXT COLLATE NOCASE);

CREATE TABLE Usuarios (Usuario TEXT COLLATE NOCASE, "Contraseña" TEXT COLLATE NOCASE, Perfil TEXT COLLATE NOCASE);

CREATE TABLE Proveedores (Proveedor TEXT COLLATE NOCASE);
CREATE TABLE TarjetasCredito (Descripcion TEXT COLLATE NOCASE, Habilitada TEXT COLLATE NOCASE);
CREATE TABLE TarjetasDebito (Descripcion TEXT COLLATE NOCASE, Habilitada TEXT COLLATE NOCASE);

CREATE TABLE ActProductos (Codigo TEXT COLLATE NOCASE, CodigoBarras TEXT COLLATE NOCASE, Descripcion TEXT COLLATE NOCASE,
  PrecioPublico REAL, PrecioProfesional REAL, Proveedor TEXT COLLATE NOCASE);
CREATE TABLE ZActProductos (Codigo TEXT COLLATE NOCASE, Precio REAL);
CREATE TABLE Zstock (Codigo TEXT COLLATE NOCASE, Cantidad INTEGER);

-- The saved query CVentas. Both Fecha columns are in it, named as Access names them; the order
-- fits BuscarVentas's index reads (0 IdVenta, 6 Cantidad, 10 PrecioVta, 12-15 discounts and
-- surcharges, 17-19 the payments, 24 PrecioRalvaTix). A sale whose product is gone still shows.
CREATE VIEW CVentas AS SELECT v.IdVenta, v.Fecha AS "Ventas.Fecha", p.Fecha AS "PagoVentas.Fecha", p.Hora,
  v.IdProducto, v.Descripcion, v.Cantidad, v.Precio, v.Descuento, v.Recargo, v.PrecioVta,
  p.TotalVta, p.TotalDescuento, p.TotalRecargo, p.ImporteDescuento, p.ImporteRecargo, p.TotalFinal,
  p.PagoEfectivo, p.PagoTarjeta, p.PagoMercadoPago, v.TipoVenta, v.Usuario, v.Cliente, r.ControlaStock, r.PrecioRalvaTix,
  p.TipoTarjeta, p.EntidadTarjeta, p.CuponTarjeta, p.CuotasTarjeta, p.ComentariosMP, p.TipoFact, p.NumeroFact,
  p.Observaciones, r.CodigoBarras, r.Proveedor
  FROM Ventas v JOIN PagoVentas p ON p.IdVenta = v.IdVenta LEFT JOIN Productos r ON r.IdProducto = v.IdProducto;

-- The rows the program needs.
INSERT INTO Parametros VALUES ('DEMO', 'SI', 'NO', 0, 'AFIP ELECTRONICA', '', '', '', '', 'NO', 'NO', '', '', '',
  '1', '', '', '', '', '', '', '', '', '', '', '', '', '');
INSERT INTO Numeradores VALUES (1, 1);
INSERT INTO FactElectronica VALUES ('', '', '');
INSERT INTO Usuarios VALUES ('Admin', 'admin', '1');
