-- Tables that the Store Requisition Status screen reads (SQLite). Dates are stored as yyyy-MM-dd.
CREATE TABLE hospital (hoc_name TEXT, Address TEXT, hoc_phone TEXT);
CREATE TABLE clinic (Mh_Code TEXT PRIMARY KEY, Mhc_Desc TEXT);
CREATE TABLE outlet (OU_CODE TEXT PRIMARY KEY, OUC_DESC TEXT, Mh_Code TEXT REFERENCES clinic);
CREATE TABLE user_outlet (UserCode TEXT, OU_CODE TEXT REFERENCES outlet);
CREATE TABLE user_menu (Mh_Code TEXT, UserCode TEXT, Module TEXT, CMENU_UNIQUEID TEXT);
CREATE TABLE store_requisition (
    sr_no TEXT PRIMARY KEY, srd_date TEXT, Mh_Code TEXT REFERENCES clinic, OU_CODE TEXT REFERENCES outlet,
    To_Mh_Code TEXT REFERENCES clinic, STPH TEXT, status TEXT, Remarks TEXT, Src_Request TEXT);
