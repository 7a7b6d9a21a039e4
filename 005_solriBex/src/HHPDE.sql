-- Tables of the production database (HHPDE) that exportHHPDE.vb reads and writes, with the columns its SQL names.
CREATE TABLE materialoptions (strmat varchar(100) PRIMARY KEY, nthickness double precision, nprice double precision, fturnable boolean, strdecor_outside varchar(255));
CREATE TABLE materialformats (strmat varchar(100), nlength double precision, nwidth double precision);
CREATE TABLE materialedge (strnumber varchar(100) PRIMARY KEY, nthickness double precision, ncost_per_meter double precision, strdecor varchar(255));
CREATE TABLE job (idjob serial PRIMARY KEY, strnumber varchar(100), npriority integer);
CREATE TABLE parts (idpart serial PRIMARY KEY, strnumber varchar(100), strncprogram1 varchar(255), strncprogram2 varchar(255), strncprogram3 varchar(255),
  strncgraphic1 varchar(255), strncgraphic2 varchar(255), strncgraphic3 varchar(255), strmat varchar(100), nlength double precision, nwidth double precision, nheight double precision,
  nrawlength double precision, nrawwidth double precision, strcoatingmat_outside varchar(100), strcoatingmat_inside varchar(100));
CREATE TABLE jobdetail (idjobdetail serial PRIMARY KEY, idjob integer, idpart integer, namount_todo integer, nopti_partid integer, stropti_partnr varchar(100),
  stropti_posnr varchar(100), nopti_partstatus integer);
