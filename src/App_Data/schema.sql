-- The tables of the incident report page (PostgreSQL). Loaded by setup.sh; safe to load again.

CREATE TABLE IF NOT EXISTS doctor_master (
    do_code varchar(20) PRIMARY KEY,
    do_name varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS user_menu (
    mh_code varchar(20) NOT NULL,
    us_code varchar(20) NOT NULL,
    module varchar(10) NOT NULL,
    menu_type varchar(5) NOT NULL,
    cmenu_uniqueid varchar(50) NOT NULL,
    PRIMARY KEY (mh_code, us_code, module, menu_type, cmenu_uniqueid)
);

CREATE TABLE IF NOT EXISTS unusual_incident (
    uin_slno serial PRIMARY KEY,
    mh_code varchar(20),
    us_code varchar(20),
    uid_dateofinci timestamp,
    uid_dateofreport timestamp,
    uic_incidesc varchar(3900),
    uic_inciimmremacttaken varchar(3900),
    uic_hsdocode varchar(20),
    uic_regidocode varchar(20),
    uic_attsedocode varchar(20),
    uic_sractionapp varchar(3900),
    uic_srcauseinci varchar(3900),
    uic_srincirepeated varchar(3900),
    uic_srindresposible varchar(3900),
    uic_srfurcomments varchar(3900),
    uic_srnureducomments varchar(3900)
);
