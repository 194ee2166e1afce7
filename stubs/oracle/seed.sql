-- A small seed for the Oracle stand-in, dated relative to today.
PREPARE factory (text, text, text) AS INSERT INTO mfacode VALUES ($1, $2, $3);
EXECUTE factory('1', 'FACTORY 1', '1');
EXECUTE factory('2', 'FACTORY 2', '1');
EXECUTE factory('9', 'CLOSED FACTORY', '0');

PREPARE operation (text, text, text) AS INSERT INTO moperation VALUES ($1, $2, $3);
EXECUTE operation('410', 'POLISH 1', '1');
EXECUTE operation('420', 'POLISH 2', '1');
EXECUTE operation('500', 'WASH', '1');
EXECUTE operation('600', 'FCL', '1');
EXECUTE operation('700', 'PACKING', '1');
EXECUTE operation('1000', 'QA', '1');
EXECUTE operation('1500', 'SHIPPING', '1');
EXECUTE operation('1501', 'KQC', '1');
EXECUTE operation('800', 'OLD LINE', '0');

PREPARE machine (text, text, text, text, text) AS INSERT INTO mmachine VALUES ($1, $2, $3, $4, $5);
EXECUTE machine('M1', 'PD-01', '1', '420', '1');
EXECUTE machine('M2', 'PD-02', '1', '600', '1');
EXECUTE machine('M3', 'PD-03', '2', '420', '1');

PREPARE qcmachine (text, text, text, text) AS INSERT INTO mqcmachine VALUES ($1, $2, $3, $4);
EXECUTE qcmachine('Q1', 'QC-01', '1', '1');
EXECUTE qcmachine('Q2', 'QC-02', '2', '1');

PREPARE item (text, text, text, text) AS INSERT INTO mshippingitem VALUES ($1, $2, $3, $4);
EXECUTE item('S1', 'LENS A', 'G1', '1');
EXECUTE item('S2', 'LENS B', 'G2', '1');

PREPARE qajudgment (text, text) AS INSERT INTO dqajudgmentcondition VALUES ($1, $2);
EXECUTE qajudgment('S1', 'WIDTH QA');
EXECUTE qajudgment('S2', 'THICKNESS QA');

-- factory, operation, group item, shipping item, checksheet, slip, disk, parameter, nickname,
-- display type, value, correlation value, judgment, days before today, shift, PD and QC machine, QA name
PREPARE qc (text, text, text, text, text, text, text, text, text, integer, integer, text, text, text, text, text, text, integer, text, text, text, text) AS
    INSERT INTO gdis.dpd_qc_info_new (facode, operationoid, operationname, groupitemoid, groupitemname,
        spitemoid, spitemname, pditemname, qcchecksheetname, slipno, diskno, spindleno, qcround,
        stdparamname, qcstdparamname, paramname, stdparamnickname, displaytype, paramvalue,
        correlationvalue, diskjudge, judgment, pddate, qcdate, pdshift, qcshift, pdtime,
        pdmachineno, qcmachineno, stdparamreportname, lastupdate)
    VALUES ($1, $2, $3, $4, $5, $6, $7, $7, $8, $9, $10, $11, 1, $12, $12, $12, $13, $14, $15, $16, $17, $17,
        to_char(current_date - $18, 'YYYYMMDD')::integer, to_char(current_date - $18, 'YYYYMMDD')::integer,
        $19, $19, '08:00', $20, $21, $22, current_date - $18 + time '08:30');
EXECUTE qc('1', '600', 'FCL', 'G1', 'GROUP-A', 'S1', 'LENS A', 'FCL CHECK', 'SLIP001', 1, NULL, '2P WIDTH', 'WIDTH', 'NUMERICTEXTBOX', '1.50', '1.45', 'OK', 1, 'DAY', 'PD-02', 'QC-01', 'WIDTH QA');
EXECUTE qc('1', '600', 'FCL', 'G1', 'GROUP-A', 'S1', 'LENS A', 'FCL CHECK', 'SLIP001', 1, NULL, 'CSCL COLOR', 'COLOR', 'TEXTBOX', 'BLUE', NULL, 'OK', 1, 'DAY', 'PD-02', 'QC-01', 'COLOR QA');
EXECUTE qc('1', '600', 'FCL', 'G1', 'GROUP-A', 'S1', 'LENS A', 'FCL CHECK', 'SLIP002', 1, NULL, '2P WIDTH', 'WIDTH', 'NUMERICTEXTBOX', '1.70', '1.66', 'NG', 0, 'NIGHT', 'PD-02', 'QC-01', 'WIDTH QA');
EXECUTE qc('1', '420', 'POLISH 2', 'G1', 'GROUP-A', 'S1', 'LENS A', 'POLISH CHECK', 'SLIP003', 2, 1, 'ROUGHNESS', 'RA', 'NUMERICTEXTBOX', '0.02', NULL, 'OK', 0, 'DAY', 'PD-01', 'QC-01', NULL);
EXECUTE qc('1', '1000', 'QA', 'G2', 'GRP', 'S2', 'LENS B', 'QA CHECK', 'SLIP001', 1, NULL, 'CSCL THICK', 'THICK', 'NUMERICTEXTBOX', '0.80', '0.82', 'OK', 0, 'DAY', 'PD-02', 'QC-02', 'THICKNESS QA');
-- Operation 1000 reads its records from dpd_qc_info_fcl.
PREPARE fcl (text) AS INSERT INTO dpd_qc_info_fcl SELECT * FROM gdis.dpd_qc_info_new WHERE operationoid = $1;
EXECUTE fcl('1000');
