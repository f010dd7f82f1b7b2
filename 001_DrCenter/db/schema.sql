-- Schema of the clinic program's main database (PostgreSQL 15), drawn from the SQL and field
-- names in 001_DrCenter/src. Names are lower case (the program's names are case-insensitive).
-- Keys are logical: the code computes max + 1 and writes them, so no serial/identity and no
-- foreign keys. Text columns carry no length limit. form66's own CREATE/ALTER statements still
-- run at start; PostgreSQL refuses them (table or column exists, T-SQL syntax) and the code's
-- On Error Resume Next ignores that. The licence version table (C_ver/qver) is not made here.

-- reservations / visits (test_data.serial is the booking number)
CREATE TABLE test_data (
    serial      int,
    pcode       int,
    date        timestamp,
    rdate       timestamp,          -- booking date and time
    tdate       timestamp,          -- visit done
    can_date    timestamp,
    cocode      int,
    csh_code    int,
    price       double precision,
    disc        double precision,
    pat_p       double precision,
    com_p       double precision,
    payed       double precision,
    tot_serv    double precision,
    prt_prs     double precision,
    qtyn        int,
    ch_pay      double precision,
    stat        int,                -- 0 booked, 1 confirmed, 2 cancelled
    pay_id      int,
    r_type      int,                -- deprat.code
    done        int,
    hng         int,
    drcode      int,
    dr_pers     double precision,
    p_d_serial  int,
    bed_no      int,
    pat_lev     boolean,            -- written from CheckBox.Checked
    in_out      int,
    new_rep     int,
    d_ser       int                 -- daily queue number
);

CREATE TABLE payment (
    id          int,
    an_serial   int,                -- test_data.serial
    pay_t       int,                -- 0 patient, 1 company
    ccode       int,                -- cash1.ccode
    pcode       int,
    aml         double precision,
    p_date      timestamp,
    type        int,                -- 0 receipt, 1 refund
    cat         int,
    time_       varchar,            -- "HH:mm" text
    user_       int,
    note        varchar,
    bran        int
);

CREATE TABLE patient (
    pcode       int,
    pname       varchar,
    paddr       varchar,
    ptel        varchar,
    pmob1       varchar,
    pmob2       varchar,
    age         int,
    agem        int,
    gender      int,                -- gender.gcode
    comp        int,                -- company.ccode
    comp_cat    int,                -- comp_cat.cat_code
    bdate       timestamp,
    bran        int,
    db          double precision,   -- opening debit
    cr          double precision    -- opening credit
);

CREATE TABLE company (
    ccode       int,
    cname       varchar,
    bran        int,
    disc        double precision,
    db          double precision,
    cr          double precision,
    clinic      int,
    skin        int,
    blood       int,
    blasma      int,
    vacc        int
);

CREATE TABLE comp_cat (
    ccode       int,
    cat_code    int,
    cat_name    varchar,
    cat_pers    double precision,   -- patient's share in percent
    bran        int
);

CREATE TABLE gender (
    gcode       int,
    gname       varchar
);

-- clinics
CREATE TABLE deprat (
    code        int,
    name        varchar,
    prs         double precision,
    prs2        double precision,
    prs3        double precision,
    prs4        double precision,
    service     int,
    def_doc     int,
    sort        int,
    show        int,
    show_       double precision
);

CREATE TABLE dr_data (
    drcode      int,
    drname      varchar,
    typ         int,
    tel         varchar,
    salery      double precision,
    pers        double precision,
    pers2       double precision,
    dr_type     int,
    auto_d      int,
    day_per     int
);

-- visit record and its prescription
CREATE TABLE p_data (
    ser_        int,
    pcode       int,
    date        timestamp,
    diag        varchar,
    drcode      int,
    dr_pers     double precision,
    r_ser       int,                -- test_data.serial
    ph_ok       double precision
);

CREATE TABLE d_data (
    ser_        int,                -- p_data.ser_
    d_code      int,                -- drugs.drg_code
    dos         varchar,
    dur         varchar
);

CREATE TABLE drugs (
    drg_code    int,
    drg_name    varchar,
    concentration varchar,
    form        varchar,
    diagnosise  varchar,
    dose        varchar
);

CREATE TABLE dosage (
    code        int,
    name        varchar
);

-- services and supplies; the columns after price are the stock database's (db2, used only
-- when basic.drug_way = 1) so that db2 may point at this database too
CREATE TABLE items (
    code        int,
    iname       varchar,
    price       double precision,
    itemcode    varchar,
    vencode     varchar,
    nitemcode   int,
    itemname    varchar,
    strips      double precision,
    type        varchar,
    concentration varchar,
    form        varchar,
    diagnosise  varchar,
    "group"     varchar,
    dose        varchar,
    instructions varchar
);

CREATE TABLE stk (                  -- stock database (db2) only
    itemcode    varchar,
    vencode     varchar,
    quan        double precision,
    quan1       double precision
);

CREATE TABLE srv_data (
    icode       int,                -- items.code
    serial      int,                -- test_data.serial
    price       double precision,
    quan        double precision,
    pcode       int,
    date        timestamp
);

-- tests and immunotherapy
CREATE TABLE blood (
    serial      int,                -- p_data.ser_
    pcode       int,
    date        timestamp,
    type        int,                -- 1 respiratory panel, 2 food panel
    f1          varchar,
    f2          varchar,
    f3          varchar,
    f4          varchar,
    f5          varchar,
    f6          varchar,
    f7          varchar,
    f8          varchar,
    f9          varchar,
    f10         varchar,
    f11         varchar,
    f12         varchar,
    f13         varchar,
    f14         varchar,
    f15         varchar,
    f16         varchar,
    f17         varchar,
    f18         varchar,
    f19         varchar,
    f20         varchar,
    f21         varchar,
    f22         varchar,
    f23         varchar,
    f24         varchar,
    f25         varchar,
    f26         varchar,
    f27         varchar,
    f28         varchar,
    f29         varchar,
    f30         varchar,
    f31         varchar,
    f32         varchar,
    f33         varchar,
    f34         varchar,
    f35         varchar,
    f36         varchar,
    f37         varchar,
    f38         varchar,
    f39         varchar,
    f40         varchar,
    f41         varchar,
    f42         varchar,
    f43         varchar,
    f44         varchar,
    f45         varchar,
    f46         varchar,
    f47         varchar,
    f48         varchar,
    f49         varchar,
    f50         varchar,
    f51         varchar,
    f52         varchar,
    f53         varchar,
    f54         varchar,
    f55         varchar,
    f56         varchar,
    f57         varchar,
    f58         varchar,
    f59         varchar,
    f60         varchar,
    f61         varchar,
    f62         varchar,
    price       double precision,
    disc        double precision,
    prs_pat     double precision,
    prs_com     double precision,
    cocode      int
);

CREATE TABLE skin (
    serial      int,                -- p_data.ser_
    pcode       int,
    date        timestamp,
    price       double precision,
    disc        double precision,
    prs_pat     double precision,
    prs_com     double precision,
    cocode      int,
    -- *1: check-box results (booleans), *2: the typed reading
    ctrlp1      boolean,
    ctrln1      boolean,
    m_m1        boolean,
    m_p1        boolean,
    m_d1        boolean,
    m_g1        boolean,
    r_p1        boolean,
    co1         boolean,
    h_d1        boolean,
    ha_d1       boolean,
    tobc1       boolean,
    mug1        boolean,
    pigeon1     boolean,
    cheno1      boolean,
    camel1      boolean,
    cat1        boolean,
    dog1        boolean,
    hors1       boolean,
    mix1        boolean,
    sheep1      boolean,
    candi1      boolean,
    asper1      boolean,
    latix1      boolean,
    mix_n1      boolean,
    pea_n1      boolean,
    cow1        boolean,
    cacao1      boolean,
    fish1       boolean,
    shrimp1     boolean,
    wheat1      boolean,
    soya1       boolean,
    maiz1       boolean,
    straw1      boolean,
    banana1     boolean,
    ctrlp2      varchar,
    ctrln2      varchar,
    m_m2        varchar,
    m_p2        varchar,
    m_d2        varchar,
    m_g2        varchar,
    r_p2        varchar,
    co2         varchar,
    h_d2        varchar,
    ha_d2       varchar,
    tobc2       varchar,
    mug2        varchar,
    pigeon2     varchar,
    cheno2      varchar,
    camel2      varchar,
    cat2        varchar,
    dog2        varchar,
    hors2       varchar,
    mix2        varchar,
    sheep2      varchar,
    candi2      varchar,
    asper2      varchar,
    latix2      varchar,
    mix_n2      varchar,
    pea_n2      varchar,
    cow2        varchar,
    cacao2      varchar,
    fish2       varchar,
    shrimp2     varchar,
    wheat2      varchar,
    soya2       varchar,
    maiz2       varchar,
    straw2      varchar,
    banana2     varchar
);

CREATE TABLE blasma (
    ser         int,
    pcode       int,
    date        timestamp,
    type        varchar,            -- form66 alters it to nvarchar(50)
    dose        double precision,
    sign        varchar,
    price       double precision,
    disc        double precision,
    prs_pat     double precision,
    prs_com     double precision,
    cocode      int
);

CREATE TABLE subcut (
    ser         int,
    pcode       int,
    date        timestamp,
    type        int,                -- conc.vlc / session kind
    dose        double precision,
    sign        varchar,
    price       double precision,
    disc        double precision,
    prs_pat     double precision,
    prs_com     double precision,
    cocode      int
);

CREATE TABLE subling (
    ser         int,
    pcode       int,
    date        timestamp,
    type        int,                -- conc.vlc / session kind
    dose        double precision,
    sign        varchar,
    price       double precision,
    disc        double precision,
    prs_pat     double precision,
    prs_com     double precision,
    cocode      int
);

CREATE TABLE conc (
    vlc         int,
    vln         varchar
);

-- cash, expenses, shifts
CREATE TABLE cash1 (
    ccode       int,
    cname       varchar
);

CREATE TABLE cach_t (               -- transfers between cash boxes
    cash_nf     int,
    cash_nt     int,
    caml        double precision,
    cdate       timestamp
);

CREATE TABLE dailyexp (
    serial      int,
    cash_n      int,
    mcode       int,                -- mainx.code
    scode       int,                -- subx.code
    stcode      int,
    expdate     timestamp,
    value       double precision,
    notes       varchar,
    user_       int
);

CREATE TABLE mainx (
    code        int,
    name        varchar
);

CREATE TABLE subx (
    mcode       int,
    code        int,
    name        varchar
);

CREATE TABLE vencuspay (
    ptype       int,
    date        timestamp,
    cash_n      int,
    quan1       double precision
);

CREATE TABLE shift (
    stcode      int,
    cash_no     int,
    scode       int,
    s_date      timestamp,
    e_date      timestamp,
    man_        int,                -- worcker.wcode
    bran        int
);

CREATE TABLE worcker (
    wcode       int,
    wname       varchar,
    salary      double precision
);

CREATE TABLE loan (
    lo_id       int,
    drcode      int,
    aml         double precision,
    ldate       timestamp,
    note        varchar
);

-- users and settings
CREATE TABLE users (
    code        smallint NOT NULL,  -- as form66's own CREATE TABLE has it
    name        varchar,
    pass        varchar,
    perm        varchar,
    dr          int
);

CREATE TABLE basic (
    prs         double precision,   -- default visit price
    cash        int,
    drug_way    int,                -- 1 = drugs from the stock database (db2)
    stk_q       int,
    test_n      int,
    test_p      int,
    d_ser_w     int,
    cash_d_port varchar,
    rst_printer varchar,
    lvenback    varchar             -- read by chk_cccc; left empty
);

CREATE TABLE res_log (
    serial      int,
    date        timestamp,
    pcode       int,
    drcode      int,
    note        varchar,
    rtype       int,
    type        int,
    price       double precision,
    payed       double precision,
    user_       int,
    cash_n      varchar             -- a cash code or a cash name, as the callers pass it
);

CREATE TABLE sys_sec (              -- written and read by chang_/chk_cccc; no rows here
    id          int,
    sys_1       varchar,
    sys_2       varchar,
    sys_3       varchar,
    sys_4       varchar             -- a date written as text
);

CREATE TABLE pass_per (             -- form66 makes it (its T-SQL fails here); no rows here
    pass        varchar
);

CREATE TABLE maint_log (
    code        int,
    date        timestamp,
    reson       varchar,
    typ         int,
    prg         varchar
);

CREATE TABLE stk_stk (
    itemcode    varchar,
    vencode     varchar,
    quan        varchar,
    date        timestamp,
    price       varchar,
    way         varchar
);

CREATE TABLE ven_rt (
    itemcode    varchar,
    vencode     varchar,
    quan        varchar
);

-- report scratch tables
CREATE TABLE print1 (
    f1          varchar,
    f2          varchar,
    f3          varchar,
    f4          varchar,
    f5          varchar,
    f6          varchar,
    f7          varchar,
    f8          varchar,
    f9          varchar,
    f10         varchar,
    f11         varchar,
    f12         varchar,
    f13         varchar,
    f14         varchar,
    f15         varchar,
    f16         varchar,
    f17         varchar,
    user_c      int
);

CREATE TABLE print2 (
    r           int,
    f1          varchar,
    f2          varchar,
    f3          varchar,
    f4          varchar,
    f5          varchar,
    f6          varchar,
    f7          varchar,
    f8          varchar
);

CREATE TABLE tmp_acc1 (
    adate       timestamp,
    db          double precision,
    cr          double precision,
    note1       varchar,
    note2       varchar,
    type        int,
    pcode       int
);

CREATE TABLE tmp_pay (
    serial      int,
    tot         double precision
);

-- tables only form66's CREATE/ALTER statements name
CREATE TABLE tmp_acc (
    date        timestamp,
    am1         double precision,
    am2         double precision,
    note1       varchar,
    note2       varchar,
    ser         smallint,
    note3       varchar,
    f1          double precision,
    f2          double precision,
    f3          double precision,
    f4          double precision,
    f5          varchar,
    f6          double precision,
    f7          double precision,
    f8          double precision,
    f9          varchar,
    xtime       timestamp,
    user_code   varchar,
    note4       varchar
);

CREATE TABLE tmp_data (
    serial      int,
    tdate       timestamp,
    rdate       timestamp,
    pcode       int,
    cocode      int,
    csh_code    int,
    price       double precision,
    disc        double precision,
    pat_p       double precision,
    com_p       double precision,
    payed       double precision,
    stat        int,
    can_date    timestamp,
    date        timestamp,
    pay_id      int,
    r_type      int,
    done        int
);

CREATE TABLE main_t (
    wieght      real,
    length      real,
    head        real,
    suck        varchar
);

-- seed rows
INSERT INTO basic (prs, cash, drug_way, stk_q, test_n, test_p, d_ser_w) VALUES (0, NULL, 0, 0, 0, 0, 0);
INSERT INTO gender (gcode, gname) VALUES (1, 'Male'), (2, 'Female');
