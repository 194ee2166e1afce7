-- Stand-in for the factory's Oracle database (not available here), in PostgreSQL: the tables and
-- columns that the program's SQL names, a view for each name it uses where Oracle has a synonym,
-- and the Oracle functions it calls. The stand-in OleDb connection drops the @hoyav3 link suffix.
DROP SCHEMA IF EXISTS gdis CASCADE;
DROP TABLE IF EXISTS mfacode, moperation, mmachine, mqcmachine, mshippingitem, dqajudgmentcondition, dpd_qc_info_fcl CASCADE;

CREATE TABLE mfacode (oid varchar(10) PRIMARY KEY, facodename varchar(50), statusflag char(1));
CREATE TABLE moperation (oid varchar(10) PRIMARY KEY, oname varchar(50), statusflag char(1));
CREATE TABLE mmachine (oid varchar(10) PRIMARY KEY, machineno varchar(30), facode varchar(10), operationoid varchar(10), statusflag char(1));
CREATE TABLE mqcmachine (oid varchar(10) PRIMARY KEY, name varchar(30), facode varchar(10), statusflag char(1));
CREATE TABLE mshippingitem (oid varchar(20) PRIMARY KEY, nickname varchar(50), grp_oid varchar(20), statusflag char(1));
CREATE TABLE dqajudgmentcondition (itemoid varchar(20), reportparaname varchar(100));

-- One row a measured parameter of a disk of a slip, dates as yyyymmdd numbers.
CREATE SCHEMA gdis;
CREATE TABLE gdis.dpd_qc_info_new (
    facode varchar(10), operationoid varchar(10), operationname varchar(50),
    groupitemoid varchar(20), groupitemname varchar(50), spitemoid varchar(20), spitemname varchar(50),
    pditemname varchar(50), qcchecksheetname varchar(100), slipno varchar(30), diskno integer,
    spindleno integer, qcround integer, pddate integer, pdshift varchar(10), pdtime varchar(10),
    pdmachineno varchar(30), qcdate integer, qcshift varchar(10), qcmachineno varchar(30),
    diskjudge varchar(10), judgment varchar(10), stdparamname varchar(100), qcstdparamname varchar(100),
    stdparamreportname varchar(100), paramname varchar(100), stdparamnickname varchar(100),
    displaytype varchar(30), paramvalue varchar(50), correlationvalue varchar(50), lastupdate timestamp);
-- The FCL and QA records that operation 1000 reads.
CREATE TABLE dpd_qc_info_fcl (LIKE gdis.dpd_qc_info_new);
-- The parameters measured, by date, factory, operation, item and checksheet.
CREATE VIEW gdis.dpd_qc_info_cal_cpk_new AS
    SELECT facode, operationoid, groupitemoid, groupitemname, spitemoid, spitemname, qcchecksheetname,
           stdparamname, stdparamnickname, displaytype, pddate, qcdate FROM gdis.dpd_qc_info_new
    UNION ALL
    SELECT facode, operationoid, groupitemoid, groupitemname, spitemoid, spitemname, qcchecksheetname,
           stdparamname, stdparamnickname, displaytype, pddate, qcdate FROM dpd_qc_info_fcl;
-- Oracle's synonym for the unqualified name.
CREATE VIEW dpd_qc_info_new AS SELECT * FROM gdis.dpd_qc_info_new;

-- Oracle's DECODE, whose NULL matches NULL.
CREATE OR REPLACE FUNCTION decode(anyelement, anyelement, anyelement, anyelement) RETURNS anyelement
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 ELSE $4 END';
CREATE OR REPLACE FUNCTION to_number(text) RETURNS numeric LANGUAGE sql IMMUTABLE AS 'SELECT $1::numeric';
CREATE OR REPLACE FUNCTION to_char(text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1';
CREATE OR REPLACE FUNCTION instr(text, text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT strpos($1, $2)';
-- The number a measured value holds, or NULL where it holds none.
CREATE OR REPLACE FUNCTION convert_numeric(text) RETURNS numeric LANGUAGE plpgsql IMMUTABLE AS
    'BEGIN RETURN $1::numeric; EXCEPTION WHEN others THEN RETURN NULL; END';
