-- A small sample: two hospitals with departments, nursing stations, theatres, other outlets and
-- laundry outlets.

INSERT INTO hospital (mh_code, hospital_name) VALUES
    ('MH01', 'City General Hospital'),
    ('MH02', 'Riverside Hospital');

INSERT INTO department (dp_code, mh_code, dp_name) VALUES
    ('D101', 'MH01', 'Cardiology'),
    ('D102', 'MH01', 'Orthopaedics'),
    ('D103', 'MH01', 'Radiology'),
    ('D104', 'MH01', 'Paediatrics'),
    ('D201', 'MH02', 'Cardiology'),
    ('D202', 'MH02', 'Dermatology');

INSERT INTO outlet (ou_code, mh_code, ouc_desc, ou_type) VALUES
    ('N101', 'MH01', 'Ward A Nursing Station', 'N'),
    ('N102', 'MH01', 'Ward B Nursing Station', 'N'),
    ('N103', 'MH01', 'ICU Nursing Station', 'N'),
    ('N201', 'MH02', 'Ward A Nursing Station', 'N'),
    ('T101', 'MH01', 'Main Theatre', 'T'),
    ('T102', 'MH01', 'Day Surgery Theatre', 'T'),
    ('T201', 'MH02', 'Main Theatre', 'T'),
    ('O101', 'MH01', 'Outpatient Clinic', 'O'),
    ('O102', 'MH01', 'Emergency Room', 'O'),
    ('C101', 'MH01', 'Central Sterile Supply', 'C'),
    ('O201', 'MH02', 'Outpatient Clinic', 'O'),
    ('C201', 'MH02', 'Central Sterile Supply', 'C'),
    ('U101', 'MH01', 'Main Laundry', 'U'),
    ('U102', 'MH01', 'Linen Room', 'U'),
    ('U201', 'MH02', 'Riverside Laundry', 'U');
