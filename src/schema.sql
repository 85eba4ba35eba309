-- The tables and columns that the Patient Scheme Change screen reads and writes (PostgreSQL).

CREATE TABLE hospital_settings (
    ho_code    varchar(10) NOT NULL,
    hon_fmonth integer     NOT NULL
);

CREATE TABLE patient (
    ptc_ptno    varchar(20)  PRIMARY KEY,
    ptc_ptname  varchar(100) NOT NULL,
    ptc_address varchar(200),
    ptc_mobile  varchar(20),
    ptc_dead    boolean      NOT NULL DEFAULT false
);

CREATE TABLE scheme (
    sc_code  varchar(10)  PRIMARY KEY,
    scc_desc varchar(100) NOT NULL
);

CREATE TABLE visit (
    vsc_slno serial      PRIMARY KEY,
    ptc_ptno varchar(20) NOT NULL REFERENCES patient,
    vsc_date date        NOT NULL,
    sc_code  varchar(10) REFERENCES scheme
);

-- A patient's registration on a scheme at a hospital.
CREATE TABLE patient_scheme (
    ptc_ptno      varchar(20) NOT NULL REFERENCES patient,
    sc_code       varchar(10) NOT NULL REFERENCES scheme,
    ho_code       varchar(10) NOT NULL,
    ptd_validfrom date,
    ptd_validto   date,
    PRIMARY KEY (ptc_ptno, sc_code, ho_code)
);
