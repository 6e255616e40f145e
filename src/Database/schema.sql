-- Tables and columns that the business classes (src/Domain) read and write.
CREATE TABLE patient (
    pt_no                varchar(20) PRIMARY KEY,
    ptc_ptname           varchar(100) NOT NULL,
    ptc_sex              char(1),
    ptc_pttype           varchar(2),
    blgroup              varchar(10),
    ptn_yearage          integer NOT NULL DEFAULT 0,
    ptn_monthage         integer NOT NULL DEFAULT 0,
    ptn_dayage           integer NOT NULL DEFAULT 0,
    ptc_mobile           varchar(30),
    ptc_insurancecompany varchar(100),
    ptc_loadd1           varchar(100),
    ptc_loadd2           varchar(100),
    ptc_loadd3           varchar(100),
    ptc_loadd4           varchar(100),
    ptc_lopin            varchar(10),
    ptalertremarks       varchar(2000),
    occupation           varchar(100),
    patientphoto         varchar(200)
);

CREATE TABLE scheme (
    sc_code varchar(10) PRIMARY KEY,
    sc_desc varchar(100)
);

CREATE TABLE ip_admission (
    ip_no    varchar(20) PRIMARY KEY,
    pt_no    varchar(20) NOT NULL REFERENCES patient,
    isdonor  char(1),
    sc_code  varchar(10) REFERENCES scheme,
    ins_slno integer,
    opstat   varchar(10) NOT NULL DEFAULT ''
);

CREATE TABLE patient_drug_allergy (
    id           serial PRIMARY KEY,
    pt_no        varchar(20) NOT NULL REFERENCES patient,
    genericname  varchar(100) NOT NULL,
    medicineitem varchar(100)
);

CREATE TABLE patient_other_allergy (
    id           serial PRIMARY KEY,
    pt_no        varchar(20) NOT NULL REFERENCES patient,
    algytype     varchar(50) NOT NULL,
    otherallergy varchar(200) NOT NULL
);

-- Menus: menutype E a menu item, S a special right; category PM patient menu, DM discharge menu.
CREATE TABLE menu_group (
    menugroupid integer PRIMARY KEY CHECK (menugroupid > 0),
    menugroup   varchar(100) NOT NULL,
    sortorder   integer NOT NULL DEFAULT 0
);

CREATE TABLE menu (
    menuid         integer PRIMARY KEY,
    menuname       varchar(100) NOT NULL,
    menuurl        varchar(500) NOT NULL DEFAULT '',
    menugroupid    integer NOT NULL REFERENCES menu_group,
    cmenu_uniqueid varchar(50),
    cmodule        varchar(10) NOT NULL,
    menutype       char(1) NOT NULL,
    category       varchar(2) NOT NULL DEFAULT '',
    sortorder      integer NOT NULL DEFAULT 0
);

CREATE TABLE user_menu_rights (
    ho_code   varchar(10) NOT NULL,
    user_code varchar(20) NOT NULL,
    menuid    integer NOT NULL REFERENCES menu,
    PRIMARY KEY (ho_code, user_code, menuid)
);

CREATE TABLE hospital_settings (
    nursesbackdateeditinhours integer NOT NULL DEFAULT 0,
    webimagepath              varchar(200) NOT NULL DEFAULT ''
);

CREATE TABLE outlet (
    ou_code      varchar(10) PRIMARY KEY,
    ou_name      varchar(100) NOT NULL,
    fixednspanel integer NOT NULL DEFAULT 0
);
