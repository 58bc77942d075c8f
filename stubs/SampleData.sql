-- Stand-in: sample master data of the larger program (vendors, items with their rates,
-- cancellation reasons, the laundry parameter of two HO codes). Loaded by start.sh.
INSERT INTO ll_vendor (vendor_code, vendor_name) VALUES
    ('V001', 'Clean Wave Laundry'),
    ('V002', 'Sparkle Linen Services'),
    ('V003', 'City Dry Cleaners')
ON CONFLICT DO NOTHING;

INSERT INTO ll_item (item_code, item_name, wash_rate, iron_rate) VALUES
    ('IT01', 'Shirt', 12.50, 5.00),
    ('IT02', 'Trouser', 15.00, 6.00),
    ('IT03', 'Apron', 8.00, 3.50),
    ('IT04', 'Coat', 30.00, 10.00),
    ('IT05', 'Cap', 4.00, 0.00)
ON CONFLICT DO NOTHING;

INSERT INTO ll_cancel_reason (rs_code, rsc_desc) VALUES
    ('R01', 'Entered by mistake'),
    ('R02', 'Vendor did not collect'),
    ('R03', 'Duplicate document')
ON CONFLICT DO NOTHING;

-- HO01 cancels with a reason from the list, HO02 with a free remark.
INSERT INTO ll_parameter (ho_code, cancel_from_master) VALUES
    ('HO01', 'Y'),
    ('HO02', 'N')
ON CONFLICT DO NOTHING;
