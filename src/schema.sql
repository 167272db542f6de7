-- The company data folder's tables, for the SQLite file hisab.db in that folder:
--   sqlite3 DATAFOLDER/hisab.db < src/schema.sql
-- Dates are DATE stored as yyyy-MM-dd, logicals BOOLEAN stored as 0 or 1. The [general]
-- columns that oOPTION.Get_Options reads default to blank values, as in a new record.
CREATE TABLE general (
    sal_round BOOLEAN DEFAULT 0, pur_round BOOLEAN DEFAULT 0,
    prnt_d BOOLEAN DEFAULT 0, bill_wise_pay BOOLEAN DEFAULT 0,
    icat_support BOOLEAN DEFAULT 0, bat_support BOOLEAN DEFAULT 0,
    with_blank_bat BOOLEAN DEFAULT 0, qty_dec INTEGER DEFAULT 0,
    max_bill INTEGER DEFAULT 0, bill_repo TEXT DEFAULT '',
    bill_title TEXT DEFAULT '', rem TEXT DEFAULT '',
    back_pic TEXT DEFAULT '', back_colo INTEGER DEFAULT 0,
    Century_Off BOOLEAN DEFAULT 0, rute_support BOOLEAN DEFAULT 0,
    tab_othr BOOLEAN DEFAULT 0, print_rut BOOLEAN DEFAULT 0,
    see_fifo BOOLEAN DEFAULT 0, ic_after_disc BOOLEAN DEFAULT 0,
    ic_on_free BOOLEAN DEFAULT 0, dos_prn BOOLEAN DEFAULT 0,
    ban_exp_dy INTEGER DEFAULT 0, hide_ban_exp BOOLEAN DEFAULT 0,
    ban_cr_limit BOOLEAN DEFAULT 0, ban_limit_amt BOOLEAN DEFAULT 0,
    bill_pay_choose BOOLEAN DEFAULT 0, pur_BtoB BOOLEAN DEFAULT 0,
    tdis_after_idis BOOLEAN DEFAULT 0, calby_mrp BOOLEAN DEFAULT 0,
    dos_format INTEGER DEFAULT 1, col80_prn BOOLEAN DEFAULT 0,
    show_ed BOOLEAN DEFAULT 0, idis_by_ptr BOOLEAN DEFAULT 0,
    show_cst BOOLEAN DEFAULT 0, Cr_sal_prefix TEXT DEFAULT '',
    Cash_sal_prefix TEXT DEFAULT '', juries TEXT DEFAULT '',
    y_idis_amt_p BOOLEAN DEFAULT 0, y_tdis_amt_p BOOLEAN DEFAULT 0,
    y_idis_amt_s BOOLEAN DEFAULT 0, y_tdis_amt_s BOOLEAN DEFAULT 0,
    defa_bak_dir TEXT DEFAULT '', adj_sal_retu BOOLEAN DEFAULT 0,
    prn_adj_sal_retu BOOLEAN DEFAULT 0, show_all_bal BOOLEAN DEFAULT 0,
    expand_pg BOOLEAN DEFAULT 0, add_sale_vat BOOLEAN DEFAULT 0,
    sal_repl_by_fr BOOLEAN DEFAULT 0, auto_bak INTEGER DEFAULT 1,
    show_prev_rt DOUBLE DEFAULT 1, stax_typ INTEGER DEFAULT 1,
    export_format TEXT DEFAULT '', edit_by_owner_usr BOOLEAN DEFAULT 0,
    del_by_owner_usr BOOLEAN DEFAULT 0, s_repl_by_ex_refund BOOLEAN DEFAULT 0
);
CREATE TABLE system (
    open_dt DATE, close_dt DATE, s_usr TEXT, co_nm TEXT, add1 TEXT, add2 TEXT, add3 TEXT,
    add4 TEXT, dl_no TEXT, reg_no TEXT, tin TEXT, dl_dt DATE, reg_dt DATE, tin_dt DATE
);
CREATE TABLE vendor (
    vendorid TEXT, orgname TEXT, commonid TEXT DEFAULT '', bill DOUBLE DEFAULT 0,
    pay DOUBLE DEFAULT 0, retu_amt DOUBLE DEFAULT 0, open_bal DOUBLE DEFAULT 0
);
CREATE TABLE customer (
    customerid TEXT, orgname TEXT, bill DOUBLE DEFAULT 0, received DOUBLE DEFAULT 0,
    open_bal DOUBLE DEFAULT 0
);
CREATE TABLE ledger (
    invoice_no INTEGER, issue_dt DATE, dr_parti TEXT, dr_amt DOUBLE, dr_side BOOLEAN,
    ledg_mode TEXT, vendorid TEXT DEFAULT '', customerid TEXT DEFAULT ''
);
CREATE TABLE item (itemno TEXT, descript TEXT, iType TEXT, sale_unit TEXT);
CREATE TABLE itemtran (itemno TEXT);
CREATE TABLE itemledg (
    itemno TEXT, dt DATE, ledg_mode INTEGER, qty DOUBLE DEFAULT 0, westage DOUBLE DEFAULT 0
);
CREATE TABLE sales (
    invoice_no INTEGER, s_date DATE, challan_no TEXT, cashmem_no TEXT, bill_no TEXT,
    net DOUBLE, orgname TEXT, "add" TEXT, route TEXT, HROW_NO INTEGER
);
CREATE TABLE saltran (
    invoice_no INTEGER, itemno TEXT, qty DOUBLE, i_amount DOUBLE, ic_charge DOUBLE, net_ic DOUBLE
);
