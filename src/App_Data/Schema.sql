-- Tables of the GRN payment marking page. Safe to load twice.
CREATE TABLE IF NOT EXISTS store (
    st_code varchar(20) PRIMARY KEY,
    stname varchar(100) NOT NULL,
    st_hocode varchar(20),
    psn_pendreqbackdays integer
);

CREATE TABLE IF NOT EXISTS supplier (
    su_code varchar(20) PRIMARY KEY,
    suc_name varchar(200) NOT NULL,
    su_store varchar(20) REFERENCES store (st_code)
);

CREATE TABLE IF NOT EXISTS users (
    us_code varchar(20) PRIMARY KEY,
    usc_name varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS grn (
    puc_slno serial PRIMARY KEY,
    pu_no varchar(20) NOT NULL,
    pud_date date NOT NULL,
    puc_billno varchar(50),
    pud_billdate date,
    su_code varchar(20) REFERENCES supplier (su_code),
    st_code varchar(20) REFERENCES store (st_code),
    pun_amount numeric(14, 2),
    puc_paidstatus char(1) NOT NULL DEFAULT 'N',
    puc_paidremarks varchar(500),
    puc_paidmarkuser varchar(20) REFERENCES users (us_code),
    puc_paidmarkdate timestamp
);
