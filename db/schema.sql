-- Schema of the tables that the blood group determination entry page reads and writes.
CREATE TABLE hospital (
    ho_code      varchar(10) PRIMARY KEY,
    hospitalname varchar(100) NOT NULL
);

CREATE TABLE lab (
    lb_code          varchar(10) PRIMARY KEY,
    ho_code          varchar(10) NOT NULL REFERENCES hospital,
    lbc_name         varchar(60) NOT NULL,
    lbc_worklistreq  char(1) NOT NULL DEFAULT 'N',
    lbc_screquired   char(1) NOT NULL DEFAULT 'Y'
);

-- The rights a user holds in a module ("LR" = lab result), one row a right.
CREATE TABLE usermenu (
    ho_code        varchar(10) NOT NULL REFERENCES hospital,
    us_code        varchar(10) NOT NULL,
    mdc_code       varchar(10) NOT NULL,
    cmenu_uniqueid varchar(30) NOT NULL,
    PRIMARY KEY (ho_code, us_code, mdc_code, cmenu_uniqueid)
);

CREATE TABLE labtechnician (
    lt_code  varchar(10) PRIMARY KEY,
    ltc_desc varchar(60) NOT NULL,
    us_code  varchar(10) UNIQUE
);

CREATE TABLE patient (
    pt_no        varchar(15) PRIMARY KEY,
    sac_alias    varchar(10),
    ptc_name     varchar(100) NOT NULL,
    ptc_sex      char(1) NOT NULL,
    ptn_yearage  integer,
    ptn_monthage integer,
    ptn_dayage   integer,
    ttc_pttype   varchar(2) NOT NULL DEFAULT 'GN'  -- VI = VIP, VV = VVIP
);

CREATE TABLE doctor (
    doc_code varchar(10) PRIMARY KEY,
    doc_name varchar(60) NOT NULL
);

-- One row a visit of a bill.
CREATE TABLE bill (
    bmc_slno varchar(15) NOT NULL,
    bmc_cnt  varchar(5) NOT NULL,
    bm_no    varchar(20) NOT NULL,
    ho_code  varchar(10) NOT NULL REFERENCES hospital,
    pt_no    varchar(15) NOT NULL REFERENCES patient,
    doc_code varchar(10) REFERENCES doctor,
    bmc_ipop char(1) DEFAULT 'O',
    PRIMARY KEY (bmc_slno, bmc_cnt)
);

CREATE TABLE procedure (
    pd_code      varchar(10) PRIMARY KEY,
    pdc_desc     varchar(100) NOT NULL,
    pg_code      varchar(10) NOT NULL,
    pdn_duration integer            -- allowed minutes from sample to result
);

-- One row a test (sub-procedure) of a procedure on a bill's visit.
CREATE TABLE testresult (
    bmc_slno        varchar(15) NOT NULL,
    bmc_cnt         varchar(5) NOT NULL,
    pd_code         varchar(10) NOT NULL REFERENCES procedure,
    tsc_pdcodesub   varchar(10) NOT NULL REFERENCES procedure,
    pdc_testreptype char(1) NOT NULL DEFAULT 'A',
    lb_code         varchar(10) NOT NULL REFERENCES lab,
    smc_slno        varchar(15),
    tsd_sampletime  timestamp,
    tsc_worklistno  varchar(15),
    tsc_checked     char(1) NOT NULL DEFAULT 'N',    -- P = provisional, Y = verified
    tsc_resulthide  char(1) NOT NULL DEFAULT 'N',
    tsc_printed     char(1) NOT NULL DEFAULT 'N',    -- B = blocked
    tsc_entrydone   char(1) NOT NULL DEFAULT 'N',
    PRIMARY KEY (bmc_slno, bmc_cnt, pd_code, tsc_pdcodesub),
    FOREIGN KEY (bmc_slno, bmc_cnt) REFERENCES bill
);

-- Each blood group with the reaction pattern ("P"/"N") that identifies it.
CREATE TABLE bloodgroup (
    bg_code    varchar(10) PRIMARY KEY,
    bgc_name   varchar(30) NOT NULL,
    bgc_rhtype char(1) NOT NULL,
    bgc_nega   char(1) NOT NULL,
    bgc_negb   char(1) NOT NULL,
    bgc_negab  char(1) NOT NULL,
    bgc_negd   char(1) NOT NULL,
    bgc_ac     char(1) NOT NULL,
    bgc_bc     char(1) NOT NULL,
    bgc_oc     char(1) NOT NULL,
    bgc_sc     char(1) NOT NULL,
    bgc_lectin char(1) NOT NULL,
    bgc_antih  char(1) NOT NULL
);

-- The determination entered for a bill's visit and test.
CREATE TABLE bloodgroupdeterm (
    ptc_slno    serial PRIMARY KEY,
    bmc_slno    varchar(15) NOT NULL,
    bmc_cnt     varchar(5) NOT NULL,
    pd_code     varchar(10) NOT NULL,
    bg_code     varchar(10) NOT NULL REFERENCES bloodgroup,
    bgc_rhtype  char(1),
    bgc_nega    char(1) NOT NULL,
    bgc_negb    char(1) NOT NULL,
    bgc_negab   char(1) NOT NULL,
    bgc_negd    char(1) NOT NULL,
    bgc_ac      char(1) NOT NULL,
    bgc_bc      char(1) NOT NULL,
    bgc_oc      char(1) NOT NULL,
    bgc_sc      char(1) NOT NULL,
    bgc_lectin  char(1) NOT NULL,
    bgc_antih   char(1) NOT NULL,
    bgc_remarks varchar(200),
    bgc_done    varchar(10) NOT NULL REFERENCES labtechnician,
    ho_code     varchar(10),
    lb_code     varchar(10),
    us_code     varchar(10),
    bgd_saved   timestamp NOT NULL DEFAULT now()
);
