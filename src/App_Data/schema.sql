-- Laboratory work list: the tables and the view that LabResultBLL reads and writes (PostgreSQL).

CREATE TABLE m_hospital (
    mh_code          varchar(10) PRIMARY KEY,
    mhc_name         varchar(100) NOT NULL,
    mhc_alias        varchar(20),
    mhc_address      varchar(200),
    mhn_labbackdays  integer NOT NULL DEFAULT 0      -- the work list opens from today less these days
);

CREATE TABLE m_outlet (                                 -- a lab of the hospital
    mh_code   varchar(10) REFERENCES m_hospital,
    ou_code   varchar(10),
    ouc_name  varchar(100) NOT NULL,
    PRIMARY KEY (mh_code, ou_code)
);

CREATE TABLE m_user (
    us_code   varchar(20) PRIMARY KEY,
    usc_name  varchar(100) NOT NULL
);

CREATE TABLE m_procgroup (
    pg_code   varchar(10) PRIMARY KEY,
    pgc_desc  varchar(100) NOT NULL
);

CREATE TABLE m_userprocgroup (                          -- the procedure groups a user may work with
    us_code  varchar(20) REFERENCES m_user,
    pg_code  varchar(10) REFERENCES m_procgroup,
    PRIMARY KEY (us_code, pg_code)
);

CREATE TABLE m_procedure (
    pd_code   varchar(10) PRIMARY KEY,
    mh_code   varchar(10) REFERENCES m_hospital,
    pdc_desc  varchar(200) NOT NULL,
    pg_code   varchar(10) REFERENCES m_procgroup
);

CREATE VIEW vw_prodescription AS SELECT pd_code, pdc_desc, mh_code, pg_code FROM m_procedure;

CREATE TABLE m_workgroup (
    wg_code        varchar(10) PRIMARY KEY,
    mh_code        varchar(10) NOT NULL,
    ou_code        varchar(10) NOT NULL,
    wgc_desc       varchar(100) NOT NULL,
    wgc_startchar  varchar(5) NOT NULL DEFAULT '',      -- prefix of the group's work numbers
    wgn_lastno     integer NOT NULL DEFAULT 0,          -- last work number given
    FOREIGN KEY (mh_code, ou_code) REFERENCES m_outlet
);

CREATE TABLE m_patienttype (
    pt_typecode  varchar(10) PRIMARY KEY,
    ptc_alias    varchar(10) NOT NULL,
    ptc_desc     varchar(100)
);

CREATE TABLE m_patient (
    pt_no        varchar(10) PRIMARY KEY,               -- ten digits with leading zeros
    ptc_name     varchar(100) NOT NULL,
    ptc_sex      varchar(1),
    ptn_yearage  integer,
    pt_typecode  varchar(10) REFERENCES m_patienttype,
    ttc_pttype   varchar(10)                            -- VIP, VVIP or blank
);

CREATE TABLE ip_admission (
    ip_no     varchar(20) PRIMARY KEY,
    pt_no     varchar(10) REFERENCES m_patient,
    ipc_bed   varchar(20),
    ipc_ward  varchar(50)
);

CREATE TABLE bill_master (
    bmc_slno   varchar(20) PRIMARY KEY,
    mh_code    varchar(10) NOT NULL,
    ou_code    varchar(10) NOT NULL,
    bm_no      varchar(20) NOT NULL,
    bmd_date   timestamp NOT NULL,
    bmc_ipop   varchar(1) NOT NULL,                     -- I or O
    pt_no      varchar(10) NOT NULL REFERENCES m_patient,
    ip_no      varchar(20) REFERENCES ip_admission,
    seq        integer NOT NULL DEFAULT 1,              -- 0 = high priority
    emergency  varchar(1) NOT NULL DEFAULT 'N'          -- Y = emergency
);

CREATE TABLE sample (                                   -- a collected sample
    smc_slno      varchar(20) PRIMARY KEY,
    smd_coll      timestamp NOT NULL,
    smc_accepted  varchar(1) NOT NULL DEFAULT 'N'       -- Y once the lab accepted it
);

CREATE TABLE worklist (                                 -- a batch of work numbers
    wlc_slno            varchar(20),                        -- the hospital's serial of the year
    mh_code             varchar(10),
    ou_code             varchar(10) NOT NULL,
    wlc_wgcode          varchar(10) NOT NULL REFERENCES m_workgroup,
    wlc_worklistnofrom  integer NOT NULL,
    wlc_worklistnoto    integer NOT NULL,
    wld_date            timestamp NOT NULL,
    us_code             varchar(20),
    PRIMARY KEY (mh_code, wlc_slno)
);

CREATE TABLE test_status (                              -- one test of a bill line
    mh_code         varchar(10) NOT NULL,
    ou_code         varchar(10) NOT NULL,
    bmc_slno        varchar(20) REFERENCES bill_master,
    bmc_cnt         integer,                            -- bill detail serial
    tsc_pdcode      varchar(10) NOT NULL REFERENCES m_procedure,   -- the procedure billed
    tsc_pdcodesub   varchar(10) REFERENCES m_procedure,            -- the test
    wg_code         varchar(10) NOT NULL REFERENCES m_workgroup,
    smc_slno        varchar(20) REFERENCES sample,
    tsc_worklistno  varchar(20),
    wlc_slno        varchar(20),
    tsc_entered     varchar(1) NOT NULL DEFAULT 'N',    -- Y once the result is entered
    tsc_checked     varchar(1) NOT NULL DEFAULT 'N',    -- Y once it is verified
    tsc_result      varchar(200),
    PRIMARY KEY (bmc_slno, bmc_cnt, tsc_pdcodesub),
    FOREIGN KEY (mh_code, wlc_slno) REFERENCES worklist
);

CREATE TABLE serial_no (                                -- yearly serials by type (WLG: work list batches)
    mh_code    varchar(10),
    sn_year    integer,
    sn_type    varchar(10),
    sn_lastno  integer NOT NULL,
    PRIMARY KEY (mh_code, sn_year, sn_type)
);
