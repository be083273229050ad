-- Tablas y columnas que Facturacion-E lee o escribe (dialecto SQL Server; aqui se carga en MariaDB con sql_mode=MSSQL).
DROP TABLE IF EXISTS documentos_electronicos;
CREATE TABLE documentos_electronicos (
  Ambiente nvarchar(20) NOT NULL,
  Fecha_registro nvarchar(20) NOT NULL,   -- texto 'yyyyMMdd HH:mm:ss'
  Tipo_documento nvarchar(20) NOT NULL,   -- FACTURA, NC, RETENCION, RETENCION-LC, RETENCION-NV, GUIA, LCOMPRA
  Numero_documento nvarchar(20) NOT NULL,
  Clave_acceso nvarchar(49) NOT NULL PRIMARY KEY,
  Pdf_generado nvarchar(2) DEFAULT 'NO',
  Xml_generado nvarchar(2) DEFAULT 'NO',
  Xml_firmado nvarchar(2) DEFAULT 'NO',
  Xml_autorizado nvarchar(2) DEFAULT 'NO',
  Documentos_enviados_email nvarchar(2) DEFAULT 'NO',
  Documentos_subidos_ftp nvarchar(2) DEFAULT 'NO',
  Ultima_accion nvarchar(100) DEFAULT '',
  Respuesta_SRI nvarchar(20) DEFAULT '',
  Fecha_autorizacion nvarchar(30) DEFAULT '',
  detalle_autorizacion nvarchar(400) DEFAULT ''
);
DROP TABLE IF EXISTS empresas;
CREATE TABLE empresas (
  ruc nvarchar(13), nombre nvarchar(200), nombrecomercial nvarchar(200), direccion nvarchar(300),
  ciudad nvarchar(50), fax nvarchar(50), telefono nvarchar(50), email nvarchar(100), directorio nvarchar(20)
);
DROP TABLE IF EXISTS configuracion;
CREATE TABLE configuracion (fiva decimal(5,2));
DROP TABLE IF EXISTS clientes;
CREATE TABLE clientes (
  ruc nvarchar(13) PRIMARY KEY, nombre nvarchar(200), direccion nvarchar(300), ciudad nvarchar(50),
  telefono nvarchar(50), celular nvarchar(20), email nvarchar(300)
);
DROP TABLE IF EXISTS proveedores;
CREATE TABLE proveedores (
  ruc nvarchar(13) PRIMARY KEY, nombre nvarchar(200), direccion nvarchar(300), telefono nvarchar(50), email nvarchar(300)
);
DROP TABLE IF EXISTS vendedores;
CREATE TABLE vendedores (codigo nvarchar(10) PRIMARY KEY, nombre nvarchar(100), telefono nvarchar(50));
DROP TABLE IF EXISTS tipospagosSRI;
CREATE TABLE tipospagosSRI (codigo nvarchar(2) PRIMARY KEY, descripcion nvarchar(100));
DROP TABLE IF EXISTS productos;
CREATE TABLE productos (
  codigo nvarchar(20), cbodega nvarchar(10), descripcion nvarchar(300), conosiniva nvarchar(1),  -- S: grava IVA, N: no
  unidad nvarchar(20), codigoalterno nvarchar(30)
);
DROP TABLE IF EXISTS egresocab;
CREATE TABLE egresocab (
  refegreso nvarchar(20) PRIMARY KEY, fecha datetime, cliente nvarchar(13), vendedor nvarchar(10), descripcion nvarchar(300),
  pago nvarchar(20), contado decimal(18,2), credito decimal(18,2), tsubtotalconiva decimal(18,2), tsubtotalsiniva decimal(18,2),
  tvaloriva decimal(18,2), ttotal decimal(18,2), descuento decimal(18,2), iva decimal(5,2), guiaremision nvarchar(20),
  tipopagosri nvarchar(2), propina_porcentaje decimal(5,2), propina_valor decimal(18,2)
);
DROP TABLE IF EXISTS egresodet;
CREATE TABLE egresodet (
  refegreso nvarchar(20), ordenitem int, codigo nvarchar(20), bodegas nvarchar(10), cantidad decimal(18,2),
  precio decimal(18,4), valorantesdesc decimal(18,4), descripcionp nvarchar(300)
);
DROP TABLE IF EXISTS notacreditocab;
CREATE TABLE notacreditocab (
  refegreso nvarchar(20) PRIMARY KEY, fecha datetime, cliente nvarchar(13), factura nvarchar(20), fechafactura datetime,
  motivo nvarchar(300), tsubtotalconiva decimal(18,2), tsubtotalsiniva decimal(18,2), tvaloriva decimal(18,2), ttotal decimal(18,2)
);
DROP TABLE IF EXISTS notacreditodet;
CREATE TABLE notacreditodet (
  refegreso nvarchar(20), ordenitem int, codigo nvarchar(20), bodegas nvarchar(10), cantidad decimal(18,2), precio decimal(18,4), descripcionp nvarchar(300)
);
DROP TABLE IF EXISTS notacreditoNDcab;
CREATE TABLE notacreditoNDcab (
  refegreso nvarchar(20) PRIMARY KEY, fecha datetime, cliente nvarchar(13),
  tsubtotalconiva decimal(18,2), tsubtotalsiniva decimal(18,2), tvaloriva decimal(18,2)
);
DROP TABLE IF EXISTS notacreditoNDdet;
CREATE TABLE notacreditoNDdet (
  refegreso nvarchar(20), codigo nvarchar(20), cantidad decimal(18,2), precio decimal(18,4), descripcionp nvarchar(300)
);
-- Comprobantes de retencion: uno por compra (INGRESOCAB), liquidacion de compra (LCOMPRACAB) o nota de venta (INGRESONVCAB).
-- documento es el comprobante de sustento (en LCOMPRACAB, el numero de la liquidacion); tipodocumento su codigo SRI.
DROP TABLE IF EXISTS ingresocab;
CREATE TABLE ingresocab (
  numeroretencion nvarchar(20), fecha datetime, proveedor nvarchar(13), documento nvarchar(20), fechadocumento datetime,
  tipodocumento nvarchar(2), tsubtotal decimal(18,2), tvaloriva decimal(18,2), ttotal decimal(18,2)
);
DROP TABLE IF EXISTS ingresonvcab;
CREATE TABLE ingresonvcab (
  numeroretencion nvarchar(20), fecha datetime, proveedor nvarchar(13), documento nvarchar(20), fechadocumento datetime,
  tipodocumento nvarchar(2), tsubtotal decimal(18,2), tvaloriva decimal(18,2), ttotal decimal(18,2)
);
DROP TABLE IF EXISTS lcompracab;
CREATE TABLE lcompracab (
  numeroretencion nvarchar(20), fecha datetime, proveedor nvarchar(13), documento nvarchar(20), fechadocumento datetime,
  tipodocumento nvarchar(2), tsubtotal decimal(18,2), tvaloriva decimal(18,2), ttotal decimal(18,2), tipopagosri nvarchar(2)
);
DROP TABLE IF EXISTS lcompradet;
CREATE TABLE lcompradet (
  documento nvarchar(20), ordenitem int, codigo nvarchar(20), cantidad decimal(18,2), precio decimal(18,4), descripcionp nvarchar(300), conosiniva nvarchar(1)
);
-- Lineas de cada retencion: codigo 1 renta, 2 IVA; codigoretencion del catalogo SRI.
DROP TABLE IF EXISTS retencionesdet;
CREATE TABLE retencionesdet (
  numeroretencion nvarchar(20), codigo nvarchar(1), codigoretencion nvarchar(5), baseimponible decimal(18,2),
  porcentaje decimal(5,2), valor decimal(18,2)
);
DROP TABLE IF EXISTS guiaderemision;
CREATE TABLE guiaderemision (
  numguia nvarchar(20) PRIMARY KEY, factura nvarchar(20), fecha datetime, fechainicio datetime, fechafin datetime,
  dirpartida nvarchar(300), dirllegada nvarchar(300), ructransportista nvarchar(13), razonsocialtransportista nvarchar(200),
  placa nvarchar(10), motivo nvarchar(200)
);
