-- Stand-in for the ORCA server's database: only the tables and columns that the program
-- reads, joins and filters on. No rows: runs and tests insert their own.

CREATE TABLE IF NOT EXISTS tbl_ptnum (
    ptid numeric,
    ptnum char(20)
);

CREATE TABLE IF NOT EXISTS tbl_ptinf (
    ptid numeric,
    kananame varchar(100),
    name varchar(100),
    sex char(1),
    birthday char(8)
);

CREATE TABLE IF NOT EXISTS tbl_sryact (
    ptid numeric,
    sryka char(2),
    sryym char(6),
    nyugaikbn char(1),
    zainum numeric,
    srycd1 char(9),
    srysuryo1 numeric,
    srycd2 char(9),
    srysuryo2 numeric,
    srycd3 char(9),
    srysuryo3 numeric,
    srycd4 char(9),
    srysuryo4 numeric,
    srycd5 char(9),
    srysuryo5 numeric
);

CREATE TABLE IF NOT EXISTS tbl_tensu (
    srycd char(9),
    yukoedymd char(8),
    name varchar(200),
    kananame varchar(200)
);

CREATE TABLE IF NOT EXISTS tbl_sryacct_main (
    ptid numeric,
    sryka char(2),
    sryym char(6),
    nyugaikbn char(1),
    zainum numeric,
    day_1 numeric,
    day_2 numeric,
    day_3 numeric,
    day_4 numeric,
    day_5 numeric,
    day_6 numeric,
    day_7 numeric,
    day_8 numeric,
    day_9 numeric,
    day_10 numeric,
    day_11 numeric,
    day_12 numeric,
    day_13 numeric,
    day_14 numeric,
    day_15 numeric,
    day_16 numeric,
    day_17 numeric,
    day_18 numeric,
    day_19 numeric,
    day_20 numeric,
    day_21 numeric,
    day_22 numeric,
    day_23 numeric,
    day_24 numeric,
    day_25 numeric,
    day_26 numeric,
    day_27 numeric,
    day_28 numeric,
    day_29 numeric,
    day_30 numeric,
    day_31 numeric
);
