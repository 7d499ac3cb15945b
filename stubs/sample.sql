-- Stand-in sample data for trying the page by hand: it stands in for the data that the hospital system's other parts keep (settings, admissions, procedures, rates, schemes, insurance, diagnoses, bills, results).
-- Load after src/schema.sql into a fresh database. Hospital H1, user U1, doctor D1, patient P1,
-- admission IP1 (admit date 01/12/2026). Open:
--   EMR/IPInvestigation.aspx?IpNo=IP1&Pt_no=P1&DoCode=D1&Admitdate=01/12/2026

INSERT INTO hospital_settings (ho_code, hospital_decimal, hide_invgst_presc_rates, enable_invgst_request)
VALUES ('H1', 2, 'N', 'Y');

INSERT INTO department (dept_code, dept_name) VALUES
    ('GEN', 'General Medicine'),
    ('LABD', 'Laboratory'),
    ('RADD', 'Radiology');

INSERT INTO doctor (do_code, do_name, dept_code) VALUES ('D1', 'Dr. Sample One', 'GEN');

INSERT INTO doctor_settings (do_code, show_all_invgst, hide_prescription_columns, show_proc_via_icd,
    enable_proc_rate_editing, load_dept_wise_prcd_and_medc, any_where_search,
    doctor_diag_mandatory, show_secondary_desc)
VALUES ('D1', false, false, true, true, false, false, 'Y', 'N');

INSERT INTO patient (pt_no, pt_name) VALUES ('P1', 'Sample Patient');

INSERT INTO insurance (ins_slno, ins_name, ip_max_limit) VALUES (1, 'Sample Insurance', 1000);
INSERT INTO scheme (sc_code, sc_name) VALUES ('SC1', 'Sample Scheme');
INSERT INTO room_category (rc_code, rc_name) VALUES ('RC1', 'General Ward');

INSERT INTO ip_admission (ip_no, pt_no, do_code, admit_date, ins_slno, sc_code, rc_code, bd_code)
VALUES ('IP1', 'P1', 'D1', '2026-12-01 10:00', 1, 'SC1', 'RC1', 'B1');

INSERT INTO outlet (outlet_code, outlet_name) VALUES
    ('LAB', 'Laboratory'),
    ('RAD', 'Radiology'),
    ('WARD', 'Ward'),
    ('CARD', 'Cardiology');

INSERT INTO procedure_master (pd_code, pd_desc, pd_secondary_desc, cpt_code, pd_type, outlet_code, dept_code,
    report_type, test_group, order_checklist, checklist_mandatory, remarks_required, repeat_duration, base_rate)
VALUES
    ('L001', 'Complete Blood Count',       'CBC',        '85025', 1, 'LAB',  'LABD', 'N', 'N', 'N', 'N', 'N', 0, 150),
    ('L002', 'Blood Sugar Fasting',        'FBS',        '82947', 1, 'LAB',  'LABD', 'N', 'N', 'N', 'N', 'N', 0, 80),
    ('L003', 'Lipid Profile',              'Lipids',     '80061', 1, 'LAB',  'LABD', 'N', 'Y', 'N', 'N', 'N', 7, 400),
    ('L004', 'Liver Function Test',        'LFT',        '80076', 1, 'LAB',  'LABD', 'N', 'Y', 'N', 'N', 'N', 0, 350),
    ('L005', 'Histopathology Biopsy',      'Biopsy',     '88305', 1, 'LAB',  'LABD', 'H', 'N', 'N', 'N', 'N', 0, 900),
    ('R001', 'X-Ray Chest PA',             'CXR',        '71045', 2, 'RAD',  'RADD', 'N', 'N', 'N', 'N', 'N', 0, 300),
    ('R002', 'CT Abdomen With Contrast',   'CT Abdomen', '74160', 2, 'RAD',  'RADD', 'N', 'N', 'Y', 'Y', 'N', 0, 4000),
    ('R003', 'Ultrasound Abdomen',         'USG',        '76700', 2, 'RAD',  'RADD', 'N', 'N', 'Y', 'N', 'N', 0, 1200),
    ('T001', 'Nebulisation',               NULL,         '94640', 4, 'WARD', 'GEN',  'N', 'N', 'N', 'N', 'Y', 0, 100),
    ('T002', 'Wound Dressing',             NULL,         '97597', 4, 'WARD', 'GEN',  'N', 'N', 'N', 'N', 'N', 0, 250),
    ('I001', 'Electrocardiogram',          'ECG',        '93000', 3, 'CARD', 'GEN',  'N', 'N', 'N', 'N', 'N', 0, 200),
    ('I002', 'Echocardiography',           'Echo',       '93306', 3, 'CARD', 'GEN',  'N', 'N', 'N', 'N', 'N', 0, 1500),
    ('TP01', 'Admission Profile',          NULL,         NULL,    7, NULL,   'GEN',  NULL, 'N', 'N', 'N', 'N', 0, NULL);

INSERT INTO template_item (tp_code, pd_code, sort_order) VALUES
    ('TP01', 'L001', 1),
    ('TP01', 'L002', 2),
    ('TP01', 'R001', 3);

INSERT INTO procedure_hospital_rate (pd_code, ho_code, pdn_rate) VALUES
    ('L001', 'H1', 140),
    ('L004', 'H1', 330),
    ('R003', 'H1', 1100),
    ('I002', 'H1', 1400);

INSERT INTO scheme_procedure (sc_code, pd_code, approval_required) VALUES
    ('SC1', 'L001', 'N'),
    ('SC1', 'L002', 'Y'),
    ('SC1', 'R001', 'N'),
    ('SC1', 'R002', 'Y'),
    ('SC1', 'I001', 'N');

INSERT INTO scheme_rate (sc_code, pd_code, rc_code, ip_rate) VALUES
    ('SC1', 'L001', 'RC1', 120),
    ('SC1', 'L002', 'RC1', 70),
    ('SC1', 'R001', 'RC1', 250),
    ('SC1', 'R002', 'RC1', 3500);

INSERT INTO doctor_procedure (do_code, pd_code) VALUES
    ('D1', 'L001'), ('D1', 'L002'), ('D1', 'L003'), ('D1', 'R001'), ('D1', 'R002'),
    ('D1', 'T001'), ('D1', 'I001'), ('D1', 'TP01');

INSERT INTO icd_master (icd_code, icd_desc) VALUES
    ('D50.9', 'Iron deficiency anaemia'),
    ('E11.9', 'Type 2 diabetes mellitus'),
    ('I10',   'Essential hypertension'),
    ('J18.9', 'Pneumonia');

INSERT INTO procedure_icd (pd_code, icd_code) VALUES
    ('L001', 'D50.9'),
    ('L002', 'E11.9'),
    ('L003', 'E11.9'),
    ('R001', 'J18.9'),
    ('I001', 'I10');

INSERT INTO ip_diagnosis (ip_no, pt_no, icd_code, principal, do_code) VALUES
    ('IP1', 'P1', 'D50.9', 'Y', 'D1'),
    ('IP1', 'P1', 'E11.9', 'N', 'D1');

-- D1's consultation of IP1, opened today, with two saved items; the first is billed, its result
-- not entered yet.
INSERT INTO ip_consultation (ip_no, pt_no, do_code, opn_date, ins_slno, bd_code, priority, other_invgst, usr_code, upd_date)
VALUES ('IP1', 'P1', 'D1', LOCALTIMESTAMP, 1, 'B1', 'L', 'Serum electrolytes if fever persists', 'U1', LOCALTIMESTAMP);

INSERT INTO ip_invgst_request (opn_key, ip_no, pt_no, do_code, pd_code, item_slno, req_date, rate, remarks,
    outlet_code, insurance_covered, ins_slno, sc_code, rc_code, approval_required, approval_status,
    priority, send_to_dept, usr_code, ent_date)
SELECT c.opn_key, 'IP1', 'P1', 'D1', v.pd_code, v.item_slno, LOCALTIMESTAMP, v.rate, '', v.outlet_code,
       'Y', 1, 'SC1', 'RC1', 'N', 'NotRequired', 'L', 'Y', 'U1', LOCALTIMESTAMP
FROM ip_consultation c,
     (VALUES ('L001', 1, 120.00, 'LAB'), ('R001', 2, 250.00, 'RAD')) AS v (pd_code, item_slno, rate, outlet_code)
WHERE c.ip_no = 'IP1' AND c.do_code = 'D1';

INSERT INTO ip_bill_item (bill_no, pt_no, ip_no, pd_code, pr_slno, bill_date, amount)
SELECT 'B-1001', 'P1', 'IP1', 'L001', r.pr_slno, LOCALTIMESTAMP, 120
FROM ip_invgst_request r WHERE r.ip_no = 'IP1' AND r.pd_code = 'L001';

-- Lipid profile (7-day repeat interval) billed two days ago, outside this screen.
INSERT INTO ip_bill_item (bill_no, pt_no, ip_no, pd_code, pr_slno, bill_date, amount)
VALUES ('B-0990', 'P1', 'IP1', 'L003', NULL, LOCALTIMESTAMP - interval '2 days', 400);
