-- The tests' own data, loaded by TestDb.Reset into the emptied test database. Hospital H1 (two
-- decimals), doctor D1 of department GEN with default settings, patient P1 with the insured
-- admission IP1 (insurance 1, IP credit limit 1000, scheme SC1, room RC1, bed B1) and the
-- uninsured admission IP2 without scheme.
INSERT INTO hospital_settings (ho_code, hospital_decimal) VALUES ('H1', 2);
INSERT INTO department (dept_code, dept_name) VALUES ('GEN', 'General'), ('LABD', 'Laboratory');
INSERT INTO doctor (do_code, do_name, dept_code) VALUES ('D1', 'Doctor One', 'GEN');
INSERT INTO doctor_settings (do_code) VALUES ('D1');
INSERT INTO patient (pt_no, pt_name) VALUES ('P1', 'Patient One');
INSERT INTO insurance (ins_slno, ins_name, ip_max_limit) VALUES (1, 'Insurer', 1000);
INSERT INTO scheme (sc_code, sc_name) VALUES ('SC1', 'Scheme');
INSERT INTO room_category (rc_code, rc_name) VALUES ('RC1', 'Ward');
INSERT INTO ip_admission (ip_no, pt_no, do_code, admit_date, ins_slno, sc_code, rc_code, bd_code) VALUES
    ('IP1', 'P1', 'D1', '2026-12-01', 1, 'SC1', 'RC1', 'B1'),
    ('IP2', 'P1', 'D1', '2026-12-01', NULL, NULL, NULL, NULL);
INSERT INTO outlet (outlet_code, outlet_name) VALUES ('LAB', 'Laboratory'), ('RAD', 'Radiology'), ('WARD', 'Ward');
INSERT INTO procedure_master (pd_code, pd_desc, cpt_code, pd_type, outlet_code, dept_code, report_type,
    order_checklist, checklist_mandatory, remarks_required, base_rate) VALUES
    ('L001', 'Blood Count',      '85025', 1, 'LAB',  'LABD', 'N', 'N', 'N', 'N', 150),
    ('L002', 'Blood Sugar',      '82947', 1, 'LAB',  'LABD', 'N', 'N', 'N', 'N', 80),
    ('L003', 'Lipid Profile',    '80061', 1, 'LAB',  'LABD', 'N', 'N', 'N', 'N', 400),
    ('L005', 'Biopsy',           '88305', 1, 'LAB',  'LABD', 'H', 'N', 'N', 'N', 900),
    ('R001', 'Chest X-Ray',      '71045', 2, 'RAD',  'LABD', 'N', 'N', 'N', 'N', 300),
    ('R002', 'CT Abdomen',       '74160', 2, 'RAD',  'LABD', 'N', 'Y', 'Y', 'N', 4000),
    ('T001', 'Nebulisation',     '94640', 4, 'WARD', 'GEN',  'N', 'N', 'N', 'Y', 100),
    ('I001', 'Electrocardiogram','93000', 3, 'WARD', 'GEN',  'N', 'N', 'N', 'N', 200),
    ('X001', 'Zinc Serum',       '84630', 1, 'LAB',  'GEN',  'N', 'N', 'N', 'N', 90),
    ('X002', 'Xylose Test',      '84620', 1, 'LAB',  'LABD', 'N', 'N', 'N', 'N', 95),
    ('TP01', 'Admission Panel',  NULL,    7, NULL,   'GEN',  NULL, 'N', 'N', 'N', NULL);
INSERT INTO template_item (tp_code, pd_code, sort_order) VALUES ('TP01', 'L001', 1), ('TP01', 'L002', 2), ('TP01', 'R001', 3);
INSERT INTO procedure_hospital_rate (pd_code, ho_code, pdn_rate) VALUES ('L001', 'H1', 140), ('L003', 'H1', 380);
INSERT INTO scheme_procedure (sc_code, pd_code, approval_required) VALUES ('SC1', 'L001', 'N'), ('SC1', 'L002', 'Y'), ('SC1', 'R001', 'N');
INSERT INTO scheme_rate (sc_code, pd_code, rc_code, ip_rate) VALUES ('SC1', 'L001', 'RC1', 120), ('SC1', 'L002', 'RC1', 70);
INSERT INTO doctor_procedure (do_code, pd_code)
    SELECT 'D1', pd_code FROM procedure_master WHERE pd_code NOT LIKE 'X%';
INSERT INTO icd_master (icd_code, icd_desc) VALUES ('D50.9', 'Anaemia'), ('E11.9', 'Diabetes');
INSERT INTO procedure_icd (pd_code, icd_code) VALUES ('L001', 'D50.9'), ('L002', 'E11.9');
INSERT INTO ip_diagnosis (ip_no, pt_no, icd_code, principal, do_code) VALUES ('IP1', 'P1', 'D50.9', 'Y', 'D1');
