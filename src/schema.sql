-- Schema of the in-patient investigation order screen (PostgreSQL 15), loaded into a fresh database.
-- Flags are one letter: 'Y' / 'N'. Times are local times (timestamp without time zone).

-- ---------------------------------------------------------------------------------------------
-- Data kept by other parts of the hospital system; the screen only reads it.
-- ---------------------------------------------------------------------------------------------

-- Hospital settings: one record per installation.
CREATE TABLE hospital_settings (
    ho_code                  text PRIMARY KEY,
    hospital_decimal         integer NOT NULL DEFAULT 2,
    hide_invgst_presc_rates  char(1) NOT NULL DEFAULT 'N',
    enable_invgst_request    char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE department (
    dept_code  text PRIMARY KEY,
    dept_name  text NOT NULL
);

CREATE TABLE doctor (
    do_code    text PRIMARY KEY,
    do_name    text NOT NULL,
    dept_code  text REFERENCES department
);

CREATE TABLE doctor_settings (
    do_code                      text PRIMARY KEY REFERENCES doctor,
    show_all_invgst              boolean NOT NULL DEFAULT false,
    hide_prescription_columns    boolean NOT NULL DEFAULT false,
    show_proc_via_icd            boolean NOT NULL DEFAULT false,
    enable_proc_rate_editing     boolean NOT NULL DEFAULT false,
    load_dept_wise_prcd_and_medc boolean NOT NULL DEFAULT false,
    any_where_search             boolean NOT NULL DEFAULT false,
    doctor_diag_mandatory        char(1) NOT NULL DEFAULT 'N',
    show_secondary_desc          char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE patient (
    pt_no    text PRIMARY KEY,
    pt_name  text NOT NULL
);

CREATE TABLE insurance (
    ins_slno      bigint PRIMARY KEY,
    ins_name      text NOT NULL,
    ip_max_limit  numeric(14,2) NOT NULL DEFAULT 0
);

CREATE TABLE scheme (
    sc_code  text PRIMARY KEY,
    sc_name  text NOT NULL
);

CREATE TABLE room_category (
    rc_code  text PRIMARY KEY,
    rc_name  text NOT NULL
);

CREATE TABLE ip_admission (
    ip_no           text PRIMARY KEY,
    pt_no           text NOT NULL REFERENCES patient,
    do_code         text REFERENCES doctor,
    admit_date      timestamp NOT NULL,
    ins_slno        bigint REFERENCES insurance,
    sc_code         text REFERENCES scheme,
    rc_code         text REFERENCES room_category,
    bd_code         text,
    discharge_date  timestamp              -- set when the patient is discharged
);

CREATE TABLE outlet (
    outlet_code  text PRIMARY KEY,
    outlet_name  text NOT NULL
);

-- The procedure catalogue. pd_type: 1 laboratory, 2 radiology, 3 investigative procedure,
-- 4 treatment procedure, 7 template (its procedures are in template_item).
-- report_type 'H' is a histopathology report: the order asks for a pathology request form.
CREATE TABLE procedure_master (
    pd_code              text PRIMARY KEY,
    pd_desc              text NOT NULL,
    pd_secondary_desc    text,
    cpt_code             text,
    pd_type              integer NOT NULL,
    outlet_code          text REFERENCES outlet,
    dept_code            text REFERENCES department,
    report_type          char(1),
    test_group           char(1) NOT NULL DEFAULT 'N',
    order_checklist      char(1) NOT NULL DEFAULT 'N',   -- radiology checklist asked
    checklist_mandatory  char(1) NOT NULL DEFAULT 'N',
    remarks_required     char(1) NOT NULL DEFAULT 'N',
    repeat_duration      integer NOT NULL DEFAULT 0,     -- days before it should be repeated
    base_rate            numeric(14,2),
    active               char(1) NOT NULL DEFAULT 'Y'
);

CREATE TABLE template_item (
    tp_code     text NOT NULL REFERENCES procedure_master,
    pd_code     text NOT NULL REFERENCES procedure_master,
    sort_order  integer NOT NULL DEFAULT 0,
    PRIMARY KEY (tp_code, pd_code)
);

-- The hospital's own rate of a procedure (the normal rate).
CREATE TABLE procedure_hospital_rate (
    pd_code   text NOT NULL REFERENCES procedure_master,
    ho_code   text NOT NULL,
    pdn_rate  numeric(14,2) NOT NULL,
    PRIMARY KEY (pd_code, ho_code)
);

-- Procedures that a scheme covers.
CREATE TABLE scheme_procedure (
    sc_code            text NOT NULL REFERENCES scheme,
    pd_code            text NOT NULL REFERENCES procedure_master,
    approval_required  char(1) NOT NULL DEFAULT 'N',
    PRIMARY KEY (sc_code, pd_code)
);

-- A scheme's in-patient rate of a procedure for a room category.
CREATE TABLE scheme_rate (
    sc_code  text NOT NULL REFERENCES scheme,
    pd_code  text NOT NULL REFERENCES procedure_master,
    rc_code  text NOT NULL REFERENCES room_category,
    ip_rate  numeric(14,2) NOT NULL,
    PRIMARY KEY (sc_code, pd_code, rc_code)
);

-- The doctor's own list of procedures (favourites).
CREATE TABLE doctor_procedure (
    do_code  text NOT NULL REFERENCES doctor,
    pd_code  text NOT NULL REFERENCES procedure_master,
    PRIMARY KEY (do_code, pd_code)
);

CREATE TABLE icd_master (
    icd_code  text PRIMARY KEY,
    icd_desc  text NOT NULL
);

CREATE TABLE procedure_icd (
    pd_code   text NOT NULL REFERENCES procedure_master,
    icd_code  text NOT NULL REFERENCES icd_master,
    PRIMARY KEY (pd_code, icd_code)
);

-- Diagnoses of an admission; principal 'Y' marks a principal diagnosis.
CREATE TABLE ip_diagnosis (
    dg_slno    bigserial PRIMARY KEY,
    ip_no      text NOT NULL REFERENCES ip_admission,
    pt_no      text NOT NULL REFERENCES patient,
    icd_code   text NOT NULL REFERENCES icd_master,
    principal  char(1) NOT NULL DEFAULT 'N',
    do_code    text,
    ent_date   timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- ---------------------------------------------------------------------------------------------
-- Written by the screen.
-- ---------------------------------------------------------------------------------------------

-- A doctor's consultation of an admission: the order header.
CREATE TABLE ip_consultation (
    opn_key       bigserial PRIMARY KEY,
    ip_no         text NOT NULL REFERENCES ip_admission,
    pt_no         text NOT NULL REFERENCES patient,
    do_code       text NOT NULL,
    opn_date      timestamp NOT NULL,          -- when the consultation was opened
    cv_slno       text,
    tr_slno       text,
    ins_slno      bigint,
    bd_code       text,
    priority      char(1) NOT NULL DEFAULT 'L',  -- L routine, H urgent, S
    other_invgst  text,                        -- free-text other investigations
    usr_code      text,
    upd_date      timestamp NOT NULL
);

CREATE TABLE ip_verbal_order (
    von_slno          bigserial PRIMARY KEY,
    ip_no             text NOT NULL REFERENCES ip_admission,
    adm_docode        text,
    call_docode       text,
    call_uscode       text,
    instructions      text,
    verify_instr      text,
    call_date         timestamp,
    dbl_verify        char(1) NOT NULL DEFAULT 'N',
    dbl_verify_user   text,
    eye_witness       char(1) NOT NULL DEFAULT 'N',
    eye_witness_user  text,
    usr_code          text,
    ent_date          timestamp NOT NULL
);

-- The requested procedures; pr_slno is the request serial (the screen's PRSlno).
CREATE TABLE ip_invgst_request (
    pr_slno            bigserial PRIMARY KEY,
    opn_key            bigint NOT NULL REFERENCES ip_consultation,
    ip_no              text NOT NULL,
    pt_no              text NOT NULL,
    do_code            text NOT NULL,
    pd_code            text NOT NULL REFERENCES procedure_master,
    item_slno          integer NOT NULL,
    req_date           timestamp NOT NULL,
    rate               numeric(14,2) NOT NULL DEFAULT 0,
    remarks            text NOT NULL DEFAULT '',
    outlet_code        text,
    insurance_covered  char(1) NOT NULL DEFAULT 'N',
    ins_slno           bigint,
    sc_code            text,
    rc_code            text,
    approval_required  char(1) NOT NULL DEFAULT 'N',
    approval_status    text NOT NULL DEFAULT 'NotRequired',  -- NotRequired, NotApproved, Approved, Rejected
    doc_rate_edited    char(1) NOT NULL DEFAULT 'N',
    priority           char(1) NOT NULL DEFAULT 'L',
    future_date        date,
    requested_date     date,
    removed            char(1) NOT NULL DEFAULT 'N',
    send_to_dept       char(1) NOT NULL DEFAULT 'N',   -- the hospital's investigation request setting
    von_slno           bigint REFERENCES ip_verbal_order,
    usr_code           text,
    ent_date           timestamp NOT NULL,
    upd_user           text,
    upd_date           timestamp
);
CREATE INDEX ip_invgst_request_opn ON ip_invgst_request (opn_key);
CREATE INDEX ip_invgst_request_ip_pd ON ip_invgst_request (ip_no, pd_code);

CREATE TABLE ip_pathology_request (
    pr_slno            bigint PRIMARY KEY REFERENCES ip_invgst_request,
    pt_no              text NOT NULL,
    ip_no              text NOT NULL,
    pd_code            text NOT NULL,
    do_code            text NOT NULL,
    opn_key            bigint NOT NULL,
    request_type       text,
    specimen           text,
    diagnosis          text,
    clinical           text,
    radiology          text,
    preoperative       text,
    prev_biopsy        char(1) NOT NULL DEFAULT 'N',
    prev_biopsy_det    text,
    future_biopsy      char(1) NOT NULL DEFAULT 'N',
    future_biopsy_det  text,
    haematology        text,
    comments           text,
    path_date          timestamp NOT NULL,
    ent_date           timestamp NOT NULL
);

CREATE TABLE ip_rad_checklist (
    pr_slno          bigint PRIMARY KEY REFERENCES ip_invgst_request,
    plain            char(1),
    iv_contrast      char(1),
    rectal_contrast  char(1),
    oral_contrast    char(1),
    mannitol         text,
    rc_order         integer
);

-- ---------------------------------------------------------------------------------------------
-- Bills and results: kept by billing and the laboratory / radiology; the screen only reads them.
-- ---------------------------------------------------------------------------------------------

CREATE TABLE ip_bill_item (
    bl_slno    bigserial PRIMARY KEY,
    bill_no    text NOT NULL,
    pt_no      text NOT NULL,
    ip_no      text,
    pd_code    text NOT NULL,
    pr_slno    bigint,                       -- the request it bills, when billed from one
    bill_date  timestamp NOT NULL,
    amount     numeric(14,2) NOT NULL DEFAULT 0,
    cancelled  char(1) NOT NULL DEFAULT 'N'
);
CREATE INDEX ip_bill_item_pr ON ip_bill_item (pr_slno);
CREATE INDEX ip_bill_item_pt_pd ON ip_bill_item (pt_no, pd_code);

CREATE TABLE invgst_result (
    rs_slno      bigserial PRIMARY KEY,
    pr_slno      bigint NOT NULL,
    result_date  timestamp NOT NULL,
    result_text  text
);
CREATE INDEX invgst_result_pr ON invgst_result (pr_slno);
