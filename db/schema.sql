-- The billing module's tables, as the Core BLL classes read them.

-- The installation's hospital record. The master page reads the first one.
CREATE TABLE hospital (
    hsp_code                    varchar(10)  PRIMARY KEY,
    hsp_name                    varchar(100) NOT NULL,
    hsp_address1                varchar(100) NOT NULL DEFAULT '',
    hsp_address2                varchar(100) NOT NULL DEFAULT '',
    hsp_address3                varchar(100) NOT NULL DEFAULT '',
    hsp_address4                varchar(100) NOT NULL DEFAULT '',
    hsp_central                 boolean      NOT NULL DEFAULT false,  -- serves the multi_hospital rows
    hsp_userwise_outlet         char(1)      NOT NULL DEFAULT 'N',
    hsp_login_validity_interval integer      NOT NULL DEFAULT 20      -- minutes between keep-alive pings
);
INSERT INTO hospital (hsp_code, hsp_name) VALUES ('H1', 'Hospital');

-- The hospitals of the group; mh_code is the session's HoCode.
CREATE TABLE multi_hospital (
    mh_code     varchar(10)  PRIMARY KEY,
    mhc_desc    varchar(100) NOT NULL,
    mh_address1 varchar(100),
    mh_address2 varchar(100),
    mh_address3 varchar(100),
    mh_address4 varchar(100)
);

CREATE TABLE bl_outlet (
    olt_code    varchar(10)  PRIMARY KEY,
    olt_mh_code varchar(10)  NOT NULL REFERENCES multi_hospital,
    olt_name    varchar(100) NOT NULL
);

CREATE TABLE bl_counter (
    cnt_code     varchar(10)  PRIMARY KEY,
    cnt_olt_code varchar(10)  NOT NULL REFERENCES bl_outlet,
    cnt_name     varchar(100) NOT NULL
);

-- Bill settings of an outlet; a NULL setting counts as 'N'.
CREATE TABLE bl_bill_settings (
    bcc_outlet_code        varchar(10) PRIMARY KEY REFERENCES bl_outlet,
    bcc_sep_cashcollection char(1)
);

CREATE TABLE web_menu_group (
    wmg_id    integer      PRIMARY KEY,  -- positive
    wmg_name  varchar(100) NOT NULL,
    wmg_order integer      NOT NULL DEFAULT 0
);

-- Menu entries: wmc_type 'E' with wmc_position '' is the side menu, 'S' with 'TM' the top menu.
CREATE TABLE web_menu_config (
    wmc_id          integer      PRIMARY KEY,
    wmc_group_id    integer      NOT NULL REFERENCES web_menu_group,
    wmc_name        varchar(100) NOT NULL,
    wmc_url         varchar(300) NOT NULL,
    wmc_report_code integer               DEFAULT 0,
    wmc_module      varchar(10)  NOT NULL,
    wmc_type        char(1)      NOT NULL,
    wmc_position    varchar(10)  NOT NULL DEFAULT '',
    wmc_toolbutton  char(1)      NOT NULL DEFAULT 'N',
    wmc_order       integer      NOT NULL DEFAULT 0
);

-- The menu entries that a user may open in a hospital.
CREATE TABLE web_user_menu (
    wum_mh_code   varchar(10) NOT NULL,
    wum_user_code varchar(20) NOT NULL,
    wum_menu_id   integer     NOT NULL REFERENCES web_menu_config,
    PRIMARY KEY (wum_mh_code, wum_user_code, wum_menu_id)
);
