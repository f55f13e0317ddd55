-- AP103 schema (PostgreSQL). Re-runnable: every table is created only when missing.
-- Names are unquoted, so PostgreSQL keeps them in lower case; FitsRS finds fields by name
-- without regard to case. RNo is the generated key; FileDate/UpdDate default to the time of
-- the insert, and the program sets UpdDate on every change. MENUITEM Price2/Price3 default to 0:
-- the add button writes Price1 only, and copying items reads every price as a number.

CREATE TABLE IF NOT EXISTS MENUTYPE (
    RNo       serial PRIMARY KEY,
    TypeNo    integer,
    TypeName  text,
    Price1Cap text,
    Price2Cap text,
    Price3Cap text,
    Discount  integer,
    Remark    text,
    FileDate  timestamp DEFAULT now(),
    UpdDate   timestamp DEFAULT now()
);

CREATE TABLE IF NOT EXISTS MENUITEM (
    RNo       serial PRIMARY KEY,
    TypeNo    integer,
    ItemNo    integer,
    ItemName  text,
    Price1    numeric,
    Price2    numeric DEFAULT 0,
    Price3    numeric DEFAULT 0,
    KPType    text,
    OpenCode  text,
    ItemType  text,
    Remark    text,
    ItemCode  text,
    CtrlFlag  text,
    AvailTime text,
    AvailQty  integer,
    ImgFile   text,
    FileDate  timestamp DEFAULT now(),
    UpdDate   timestamp DEFAULT now()
);

CREATE TABLE IF NOT EXISTS MENUNOTE (
    RNo       serial PRIMARY KEY,
    TypeNo    integer,
    ListNo    integer,
    ItemNote  text,
    Remark    text,
    FileDate  timestamp DEFAULT now(),
    UpdDate   timestamp DEFAULT now()
);

-- Order lines; AP103 only moves them to another category or renames their item.
CREATE TABLE IF NOT EXISTS OrderI (
    RNo       serial PRIMARY KEY,
    TypeNo    integer,
    ItemName  text
);

-- Material usage per item; AP103 only carries an item rename over to it.
CREATE TABLE IF NOT EXISTS MATUSAGE (
    RNo       serial PRIMARY KEY,
    ItemName  text
);

-- Code lists, e.g. CodeType 'KPType' lists the kitchen printers. CodeType compares without
-- regard to case (citext): the forms ask for 'KPType' and 'KPTYPE'. The ALTER changes a
-- database loaded before this.
CREATE EXTENSION IF NOT EXISTS citext;
CREATE TABLE IF NOT EXISTS xxCode (
    RNo       serial PRIMARY KEY,
    CodeType  citext,
    Code      text,
    Dscp      text
);
ALTER TABLE xxCode ALTER COLUMN CodeType TYPE citext;

-- Per-store switches read with GetParamValue (CustItemRemark, CalcPromo, Win10ConvJP).
CREATE TABLE IF NOT EXISTS xxParam (
    ParamName  text PRIMARY KEY,
    ParamValue text
);

-- Combination promotions.
CREATE TABLE IF NOT EXISTS PROMO (
    RNo        serial PRIMARY KEY,
    PromoName  text,
    Items      text,
    PromoPrice numeric,
    Remark     text,
    FileDate   timestamp DEFAULT now(),
    UpdDate    timestamp DEFAULT now()
);
