-- The tables behind the IP discharge bill list (PostgreSQL).
DROP TABLE IF EXISTS discharge_bill, ip_admission, patient;

CREATE TABLE patient (
    pt_no      varchar(20) PRIMARY KEY,
    pat_name   varchar(100) NOT NULL,
    gender     varchar(10),
    address    varchar(200),
    ptc_mobile varchar(20)
);

CREATE TABLE ip_admission (
    ip_no  varchar(20) PRIMARY KEY,
    pt_no  varchar(20) NOT NULL REFERENCES patient,
    doctor varchar(100),
    bdc_no varchar(20)
);

CREATE TABLE discharge_bill (
    dmc_slno  serial PRIMARY KEY,
    ip_no     varchar(20) NOT NULL REFERENCES ip_admission,
    bill_date timestamp NOT NULL,
    smscount  integer NOT NULL DEFAULT 0
);
