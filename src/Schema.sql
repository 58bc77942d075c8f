-- The laundry tables that the uniform issue/return page reads and writes (PostgreSQL).
CREATE TABLE IF NOT EXISTS ll_vendor (
    vendor_code varchar(20) PRIMARY KEY,
    vendor_name varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS ll_item (
    item_code varchar(20) PRIMARY KEY,
    item_name varchar(100) NOT NULL,
    wash_rate numeric(12,2) NOT NULL DEFAULT 0,
    iron_rate numeric(12,2) NOT NULL DEFAULT 0
);

-- The laundry parameter per HO code: 'N' means a cancellation takes a free remark, not a listed reason.
CREATE TABLE IF NOT EXISTS ll_parameter (
    ho_code varchar(20) PRIMARY KEY,
    cancel_from_master char(1) NOT NULL
);

CREATE TABLE IF NOT EXISTS ll_cancel_reason (
    rs_code varchar(20) PRIMARY KEY,
    rsc_desc varchar(100) NOT NULL
);

-- The last number saved for each document type (uniform issue/return from vendor is type 5).
CREATE TABLE IF NOT EXISTS ll_doc_number (
    doc_type integer PRIMARY KEY,
    last_no integer NOT NULL
);

CREATE TABLE IF NOT EXISTS ll_uniform_irv_hdr (
    uirvn_serial integer PRIMARY KEY,
    uirvn_reference_no integer,
    uirvd_refdate date NOT NULL,
    uirvc_vendor_code varchar(20) NOT NULL REFERENCES ll_vendor,
    uirvc_remarks varchar(250),
    uirvc_user varchar(20),
    uirvc_mh_code varchar(20),
    uirvd_entry_time timestamp NOT NULL,
    uirvc_cancelled char(1) NOT NULL DEFAULT 'N',
    uirvc_cancel_user varchar(20),
    uirvc_cancel_reason varchar(250),
    uirvd_cancel_time timestamp
);

CREATE TABLE IF NOT EXISTS ll_uniform_irv_dtl (
    uirvn_serial integer NOT NULL REFERENCES ll_uniform_irv_hdr ON DELETE CASCADE,
    uirvn_listing_no integer NOT NULL,
    uirvc_item_code varchar(20) NOT NULL REFERENCES ll_item,
    uirvn_issued_qty integer NOT NULL DEFAULT 0,
    uirvn_returned_qty integer NOT NULL DEFAULT 0,
    uirvc_vendor_code varchar(20),
    uirvc_mh_code varchar(20),
    uirvc_for_wash char(1) NOT NULL,
    uirvn_wash_rate numeric(12,2) NOT NULL,
    uirvc_for_iron char(1) NOT NULL,
    uirvn_iron_rate numeric(12,2) NOT NULL,
    uirvn_wash_amount numeric(12,2) NOT NULL,
    uirvn_iron_amount numeric(12,2) NOT NULL,
    uirvn_total_amount numeric(12,2) NOT NULL,
    uirvc_trans_type char(1) NOT NULL,
    PRIMARY KEY (uirvn_serial, uirvn_listing_no)
);
