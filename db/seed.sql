-- A small company E1 (and one row of E2). Every user's password is "demo".
use mantenimiento;
insert into seg_usuario values (1,'ana',sha2('demo',256),'Ana Pérez','ana@localhost','ADMIN','E1'), (2,'luis',sha2('demo',256),'Luis Gómez','luis@localhost','CONSULTA','E1'), (3,'carla',sha2('demo',256),'Carla Ruiz','carla@localhost','ADMIN','E1');
insert into seg_permiso values ('ADMIN','doc_documento_solicitud','crear'), ('CONSULTA','doc_documento_solicitud','consultar');
insert into ter_tercero values (1,'Acme Industrial',1,'Jorge Acme','Av. Central 100','555-1000','acme@localhost','555-1001',1,'E1'), (2,'Beta Servicios',1,'Marta Beta','Calle 2 #20','555-2000','beta@localhost','555-2001',2,'E1'),
  (3,'O''Brien Ltda',1,'Sean O''Brien','Ruta 3 km 5','555-3000','obrien@localhost','555-3001',1,'E1'), (4,'Proveedor SA',0,'','','','','',1,'E1'),
  (5,'Zeta Agro',1,'Zoe Zeta','Camino 5','555-5000','zeta@localhost','555-5001',5,'E1');
insert into ter_sucursal values (1,1,'Acme Norte','Pedro Norte','Norte 1','555-1100','norte@localhost','555-1101',3,'E1'), (2,1,'Acme Sur','','Sur 2','555-1200','sur@localhost','555-1201',4,'E1'),
  (3,2,'Beta Centro','Rosa Centro','Centro 3','555-2100','','555-2101',2,'E1'), (4,3,'O''Brien Puerto','Liam Puerto','Puerto 4','555-3100','puerto@localhost','555-3101',1,'E1');
insert into ter_contacto values (1,2,3,1,'E1'), (2,1,3,0,'E1');
insert into cat_catalogo_equipo values (1,'Compresor',1,500,'E1'), (2,'Bomba',0,0,'E1');
insert into equ_equipo values (1,'Compresor A1',1,1,1,5,'Eva Planta','Nave 1','555-1110','2099-12-31',100,'N','2099-12-31',4,'E1'), (2,'Bomba B2',1,2,2,6,'','Nave 2','555-1210','2020-01-31',0,'N',null,null,'E1'),
  (3,'Compresor C3',2,3,1,2,'Rosa Centro','Taller','555-2110','2099-12-31',900,'N','2020-01-31',2,'E1'), (4,'Compresor Z9',1,1,1,1,'','','','2099-12-31',0,'N',null,null,'E2');
insert into doc_prioridadDocumento values (1,1,'Baja','BAJA',72,'E1'), (2,1,'Alta','ALTA',8,'E1'), (3,1,'Media','MEDIA',24,'E1'), (4,2,'Urgente','ALTA',1,'E1');
insert into doc_subtipoDocumento values (1,1,'Solicitud de servicio','SOL','E1'), (2,1,'Reclamo','REC','E1'), (3,2,'Orden de trabajo','OT','E1');
insert into doc_estadoTipoDocumento values (1,1,'Cerrada',0,'E1'), (2,1,'Abierta',1,'E1'), (3,2,'Nueva',1,'E1');
insert into ort_departamentoSolicitud values (1,'Mantenimiento',1,'E1'), (2,'Compras',0,'E1'), (3,'Producción',1,'E1');
insert into gui_textoDefecto values (1,'txt_notas','Falla eléctrica','El equipo no enciende.','E1'), (2,'txt_notas','Ruido','El equipo hace ruido al operar.','E1'), (3,'txt_otro','Otro campo','No es un motivo.','E1');
insert into doc_documento (eid, prefijo, documento_numero) values ('E1','REC',7), ('E2','SOL',50);
