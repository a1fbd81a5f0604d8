-- Schema of APP_Path\DBS\dbMain.sdf (a SQLite database, see stubs/SqlServerCe): every table and
-- column the program's SQL reads or writes. Text columns are COLLATE NOCASE because SQL Server CE
-- compares text without regard to case. Codes written without a value are AUTOINCREMENT.
-- Dates are text 'yyyy-MM-dd'; money and quantities are FLOAT (Mono.Data.Sqlite reads REAL as Single).

CREATE TABLE customer (
    code TEXT COLLATE NOCASE PRIMARY KEY,
    compname TEXT COLLATE NOCASE,
    ceoname TEXT COLLATE NOCASE,
    addr1 TEXT COLLATE NOCASE,
    addr2 TEXT COLLATE NOCASE,
    telno1 TEXT COLLATE NOCASE,
    compsn TEXT COLLATE NOCASE,
    curn_baln_buy FLOAT,
    curn_baln_sale FLOAT,
    part INTEGER,
    hidden INTEGER,
    ocode INTEGER,
    taxmode INTEGER,
    sale_dc FLOAT,
    multypriceno INTEGER
);

CREATE TABLE product_m (
    code TEXT COLLATE NOCASE PRIMARY KEY,
    code2 TEXT COLLATE NOCASE,
    name TEXT COLLATE NOCASE,
    norm TEXT COLLATE NOCASE,
    bcode TEXT COLLATE NOCASE,
    bcode2 TEXT COLLATE NOCASE,
    bcode3 TEXT COLLATE NOCASE,
    bcode4 TEXT COLLATE NOCASE,
    bcode5 TEXT COLLATE NOCASE,
    bcode6 TEXT COLLATE NOCASE,
    buyprice FLOAT,
    saleprice FLOAT,
    baseprice FLOAT,
    packqnt FLOAT,
    taxmode INTEGER,
    classcode TEXT COLLATE NOCASE,
    hidden INTEGER,
    loadplace TEXT COLLATE NOCASE
);

CREATE TABLE product_d (
    ccode TEXT COLLATE NOCASE,
    pcode TEXT COLLATE NOCASE,
    price FLOAT,
    sdate TEXT,
    part INTEGER
);

CREATE TABLE multy_price (
    pcode TEXT COLLATE NOCASE,
    part INTEGER,
    pseq INTEGER,
    price FLOAT,
    pricetype INTEGER,
    ocode INTEGER
);

CREATE TABLE event_price (
    code INTEGER PRIMARY KEY,
    ocode INTEGER,
    pcode TEXT COLLATE NOCASE,
    ccode TEXT COLLATE NOCASE,
    sdate TEXT,
    edate TEXT,
    price FLOAT
);

CREATE TABLE custprodmatch (
    ccode TEXT COLLATE NOCASE,
    pcode TEXT COLLATE NOCASE,
    btype INTEGER
);

CREATE TABLE prodset (
    pcode TEXT COLLATE NOCASE,
    pscode TEXT COLLATE NOCASE,
    qnt FLOAT,
    seq INTEGER
);

CREATE TABLE pclass (
    fullpath TEXT COLLATE NOCASE,
    name TEXT COLLATE NOCASE,
    plevel INTEGER
);

CREATE TABLE pclsdc (
    ccode TEXT COLLATE NOCASE,
    clscode TEXT COLLATE NOCASE,
    dcrate FLOAT
);

CREATE TABLE storehouse (
    code INTEGER PRIMARY KEY,
    name TEXT COLLATE NOCASE
);

CREATE TABLE invn_real (
    pcode TEXT COLLATE NOCASE,
    scode INTEGER,
    qnt FLOAT
);

CREATE TABLE invn_chk (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    dealdate TEXT,
    ocode INTEGER,
    scode INTEGER,
    pcode TEXT COLLATE NOCASE,
    qut FLOAT
);

CREATE TABLE invn_move (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    scode_o INTEGER,
    scode_o_name TEXT COLLATE NOCASE,
    scode_i INTEGER,
    scode_i_name TEXT COLLATE NOCASE,
    pcode TEXT COLLATE NOCASE,
    pname TEXT COLLATE NOCASE,
    boxqnt FLOAT,
    piceqnt FLOAT,
    qnt FLOAT,
    price FLOAT,
    dealdate TEXT,
    ucode TEXT COLLATE NOCASE
);

CREATE TABLE order_m (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    ccode TEXT COLLATE NOCASE,
    cname TEXT COLLATE NOCASE,
    pcode TEXT COLLATE NOCASE,
    pname TEXT COLLATE NOCASE,
    pnorm TEXT COLLATE NOCASE,
    qnt FLOAT,
    boxqnt FLOAT,
    piceqnt FLOAT,
    price FLOAT,
    amount FLOAT,
    tax FLOAT,
    total FLOAT,
    odate TEXT,
    pdate TEXT,
    otime TEXT,
    dc INTEGER
);

CREATE TABLE buy (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    scode INTEGER,
    ccode TEXT COLLATE NOCASE,
    cname TEXT COLLATE NOCASE,
    pcode TEXT COLLATE NOCASE,
    pname TEXT COLLATE NOCASE,
    pnorm TEXT COLLATE NOCASE,
    qnt FLOAT,
    boxqnt FLOAT,
    piceqnt FLOAT,
    price FLOAT,
    amount FLOAT,
    tax FLOAT,
    dc FLOAT,
    total FLOAT,
    dealdate TEXT,
    dealtime TEXT,
    createdate TEXT
);

CREATE TABLE sale (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    scode INTEGER,
    ccode TEXT COLLATE NOCASE,
    cname TEXT COLLATE NOCASE,
    pcode TEXT COLLATE NOCASE,
    pname TEXT COLLATE NOCASE,
    pnorm TEXT COLLATE NOCASE,
    qnt FLOAT,
    boxqnt FLOAT,
    piceqnt FLOAT,
    price FLOAT,
    amount FLOAT,
    tax FLOAT,
    dc FLOAT,
    total FLOAT,
    dealdate TEXT,
    dealtime TEXT,
    createdate TEXT,
    seq INTEGER,
    prnbigo TEXT COLLATE NOCASE,
    sale_dc FLOAT
);

CREATE TABLE receive (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    ccode TEXT COLLATE NOCASE,
    cname TEXT COLLATE NOCASE,
    dealdate TEXT,
    dealtime TEXT,
    price FLOAT,
    dc FLOAT,
    type INTEGER,
    subcode INTEGER,
    submemo TEXT COLLATE NOCASE,
    fee FLOAT,
    seq INTEGER,
    createdate TEXT
);

CREATE TABLE payment (
    code INTEGER PRIMARY KEY AUTOINCREMENT,
    ccode TEXT COLLATE NOCASE,
    cname TEXT COLLATE NOCASE,
    price FLOAT,
    dc FLOAT,
    dealdate TEXT,
    dealtime TEXT,
    type INTEGER,
    subcode INTEGER,
    submemo TEXT COLLATE NOCASE,
    fee FLOAT,
    createdate TEXT
);

CREATE TABLE crcard (
    code INTEGER PRIMARY KEY,
    name TEXT COLLATE NOCASE,
    hidden INTEGER,
    fee FLOAT
);

CREATE TABLE bankbook (
    code INTEGER PRIMARY KEY,
    bkname TEXT COLLATE NOCASE,
    name TEXT COLLATE NOCASE,
    number TEXT COLLATE NOCASE,
    hidden INTEGER
);

CREATE TABLE local_user (
    code INTEGER PRIMARY KEY,
    ocode INTEGER,
    userid TEXT COLLATE NOCASE,
    passwd TEXT COLLATE NOCASE,
    name TEXT COLLATE NOCASE,
    hpno TEXT COLLATE NOCASE
);

CREATE TABLE udate (
    code INTEGER PRIMARY KEY,
    sdate TEXT
);

CREATE TABLE options (
    code TEXT COLLATE NOCASE PRIMARY KEY,
    detail TEXT
);
