-- Database of the request page. Every table holds the company (eid) its rows belong to.
drop database if exists mantenimiento;
create database mantenimiento character set utf8mb4;
create user if not exists 'web'@'127.0.0.1' identified by 'web';
grant select, insert on mantenimiento.* to 'web'@'127.0.0.1';
use mantenimiento;
create table seg_usuario (id int auto_increment primary key, usuario varchar(50) unique, clave char(64), nombre varchar(100), email varchar(100), rol varchar(50), eid varchar(10));
create table seg_permiso (rol varchar(50), objeto varchar(100), accion varchar(50));
create table ter_tercero (id int auto_increment primary key, tercero varchar(100), esCliente tinyint(1), contacto varchar(100), direccion varchar(200), telefono varchar(50), email varchar(100), fax varchar(50), id_zona int, eid varchar(10));
create table ter_sucursal (id int auto_increment primary key, id_tercero int, sucursal varchar(100), contacto varchar(100), direccion varchar(200), telefono varchar(50), email varchar(100), fax varchar(50), id_zona int, eid varchar(10));
create table ter_contacto (id int auto_increment primary key, id_tercero int, id_usuario int, active tinyint(1), eid varchar(10));
create table cat_catalogo_equipo (id int auto_increment primary key, catalogo_equipo varchar(100), manejaHorometro tinyint(1), garantiaHoras int, eid varchar(10));
-- garantiaCancelada: 'S' when the distributor's warranty was cancelled.
create table equ_equipo (id int auto_increment primary key, equipo varchar(100), id_tercero int, id_sucursal int, id_catalogo_equipo int, id_zona int, nombreContacto varchar(100), ubicacion varchar(200), telefonoContacto varchar(50),
  vencimientoGarantiaDistribuidor_ff date, horometroActual double, garantiaCancelada char(1), vencimientoContrato_ff date, horasRespuestaContrato int, eid varchar(10));
create table doc_prioridadDocumento (id int auto_increment primary key, id_tipoDocumento int, prioridadDocumento varchar(50), prioridadDocumento_codigo varchar(20), horasRespuesta int, eid varchar(10));
create table doc_subtipoDocumento (id int auto_increment primary key, id_tipoDocumento int, subtipoDocumento varchar(100), prefijo varchar(10), eid varchar(10));
create table doc_estadoTipoDocumento (id int auto_increment primary key, id_tipoDocumento int, estadoTipoDocumento varchar(50), inicial tinyint(1), eid varchar(10));
create table ort_departamentoSolicitud (id int auto_increment primary key, departamentoSolicitud varchar(100), recibeSolicitudes tinyint(1), eid varchar(10));
create table gui_textoDefecto (id int auto_increment primary key, gui_campoTexto_campoTexto_codigo varchar(50), textoDefecto varchar(100), texto varchar(1000), eid varchar(10));
create table doc_documento (id int auto_increment primary key, uid varchar(36), eid varchar(10), id_usuario int, id_subtipoDocumento int, prefijo varchar(10), documento_numero int,
  id_estadoTipoDocumento int, id_prioridadDocumento int, id_tercero_cliente int, id_sucursal int, id_equipo int, id_zona int, id_departamentoSolicitud int, id_medioSolicitud int,
  fecha_fh datetime, fechaLimite_fh datetime, fechaSugerida_fh datetime, documento_solicitud text, motivoServicio text, solicitante varchar(100), direccion varchar(200), telefono varchar(50), email varchar(100), fax varchar(50));
