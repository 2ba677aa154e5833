-- STAND-IN (stub): las tablas del servidor del fabricante donde gestion_de_error deja los avisos
-- de error (incidencias_licencia...) y donde sacar_id_usuario_licencia busca la licencia
-- (n_licencia...). Se crean en DCPR (el mismo servidor y base de datos que usa el programa). La
-- tabla de licencias queda vacia: la busqueda de licencia siempre se rechaza.
CREATE TABLE IF NOT EXISTS DCPR.incidencias_licenciabdc946111b3 (
  id int(11) NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_licencia varchar(40), id_usuario varchar(40), descripcion_error text,
  fecha varchar(40), estado varchar(2)
) ENGINE=InnoDB;
CREATE TABLE IF NOT EXISTS DCPR.n_licenciabdc946111b3 (
  ID varchar(40), id_usuario varchar(40)
) ENGINE=InnoDB;
