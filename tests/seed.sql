-- Test rows: two clinics, a few outlets, requisitions inside and outside the default week.
INSERT INTO hospital VALUES ('CITY HOSPITAL', '12 Harbour Road', '555-0100');
INSERT INTO clinic VALUES ('MH01', 'NORTH CLINIC'), ('MH02', 'SOUTH CLINIC');
INSERT INTO outlet VALUES ('OU01', 'MAIN PHARMACY', 'MH01'), ('OU02', 'WARD STORE', 'MH01'),
    ('OU03', 'SOUTH PHARMACY', 'MH02'), ('OU04', 'LAB STORE', 'MH02');
INSERT INTO user_outlet VALUES ('U1', 'OU01'), ('U1', 'OU02'), ('U1', 'OU03'), ('U2', 'OU01');
INSERT INTO user_menu VALUES ('MH01', 'U1', 'IT', 'ALLOW_MULTICLINIC');
INSERT INTO store_requisition VALUES
    ('000101', date('now', 'localtime', '-1 day'), 'MH01', 'OU01', 'MH02', 'Central Store', 'Pending', 'urgent', 'REQ-A'),
    ('000102', date('now', 'localtime', '-3 days'), 'MH01', 'OU02', 'MH02', 'Central Store', 'Issued', '', 'REQ-B'),
    ('000103', date('now', 'localtime', '-20 days'), 'MH01', 'OU01', 'MH02', 'Central Store', 'Closed', '', 'REQ-C'),
    ('000201', date('now', 'localtime', '-2 days'), 'MH02', 'OU03', 'MH01', 'Main Store', 'Pending', '', 'REQ-D');
