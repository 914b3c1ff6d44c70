-- A small sample to try the form with: the signed-in user is U001 of hospital 1 (web/Web.config).

INSERT INTO departments VALUES
    ('D01', 'General Medicine'),
    ('D02', 'General Surgery'),
    ('D03', 'Pathology');

INSERT INTO doctors VALUES
    ('DR01', 'Dr. Anil Kumar', 'D01', false),
    ('DR02', 'Dr. Meera Nair', 'D02', false),
    ('DR03', 'Dr. Joseph Mathew', 'D03', true),
    ('DR04', 'Dr. Lakshmi Rao', 'D03', true);

-- P1002 is not admitted; P1003 has no gender and no date of birth.
INSERT INTO patients VALUES
    ('P1001', 'Ravi Shankar', '1980-03-12', 'Male', 'B+'),
    ('P1002', 'Fatima Beevi', '1992-07-01', 'Female', 'O+'),
    ('P1003', 'Baby of Sreeja', NULL, NULL, 'A-');

INSERT INTO admissions VALUES
    ('IP5001', '1', 'P1001', 'Ward 2 / Bed 12', '2026-12-10 09:30', NULL),
    ('IP4001', '1', 'P1002', 'Ward 5 / Bed 3', '2026-06-02 11:00', '2026-06-09 10:00'),
    ('IP5002', '1', 'P1003', 'NICU / Cot 3', '2026-12-12 02:15', NULL);

INSERT INTO lab_technicians VALUES
    ('101', 'Suresh Babu', 'U001'),
    ('102', 'Anitha Joseph', NULL);

INSERT INTO components VALUES
    ('C01', 'Packed Red Cells'),
    ('C02', 'Fresh Frozen Plasma'),
    ('C03', 'Platelet Concentrate');

INSERT INTO blood_requests VALUES
    ('R001', '1', 'P1001', 'DR01', 'Severe anaemia', '2026-12-14 08:15', '2026-12-15 14:00'),
    ('R002', '1', 'P1002', 'DR02', 'Elective surgery', '2026-12-13 10:00', '2026-12-16 07:30'),
    ('R003', '1', 'P1003', 'DR01', 'Neonatal jaundice', '2026-12-14 22:40', '2026-12-15 06:00');

INSERT INTO blood_request_components VALUES
    ('R001', 'C01', 'IRR', 2),
    ('R001', 'C02', NULL, 1),
    ('R002', 'C01', NULL, 1),
    ('R003', 'C01', NULL, 1);

-- Expiry dates count from the day the sample is loaded. BG1001 is assigned to R001, BG1005 has
-- expired and BG2001 is cross-matched for R002 below.
INSERT INTO blood_bags VALUES
    ('BG1001', '1', 'C01', 'B+', 'R1', 'S-1001', current_date + 30, 'R001'),
    ('BG1002', '1', 'C01', 'B+', 'R1', 'S-1002', current_date + 35, NULL),
    ('BG1003', '1', 'C01', 'O+', 'R2', 'S-1003', current_date + 20, NULL),
    ('BG1004', '1', 'C01', 'A-', 'R3', 'S-1004', current_date + 25, NULL),
    ('BG1005', '1', 'C01', 'B+', 'R1', 'S-1005', current_date - 5, NULL),
    ('BG2001', '1', 'C01', 'O+', 'R2', 'S-2001', current_date + 15, NULL),
    ('BG3001', '1', 'C02', 'B+', 'F1', 'S-3001', current_date + 300, NULL),
    ('BG3002', '1', 'C02', 'AB+', 'F1', 'S-3002', current_date + 280, NULL),
    ('BG4001', '1', 'C03', 'B+', 'P1', 'S-4001', current_date + 4, NULL);

INSERT INTO cross_match_parameters VALUES
    ('C', 'Compatible'),
    ('I', 'Incompatible'),
    ('W', 'Weakly Reactive');

INSERT INTO user_menu_rights VALUES
    ('1', 'U001', 'BB', 'S', 'CROSS MATCH OTHER GROUP'),
    ('1', 'U001', 'BB', 'S', 'ISSUE ALTERNATE COMPONENT'),
    ('1', 'U001', 'BB', 'S', 'ISSUEWITHOUTCROSSMATCH');

INSERT INTO mandatory_fields VALUES
    ('BB', 'CROSS MATCH ENTRY FORM', 'BBCM_Doctor');

-- R002 already has one pint cross-matched.
INSERT INTO cross_match_entries (ho_code, request_code, comp_code, comp_type, pint_no, bag_no, saline_major, saline_minor,
    bovine_major, bovine_minor, combs_major, combs_minor, igg_antibodies, processed_date, processed_by, pathologist, doctor,
    remarks, created_by)
VALUES ('1', 'R002', 'C01', '', 1, 'BG2001', 'C', 'C', 'C', 'C', 'C', 'C', 'N', '2026-12-14', '101', '', '', '', 'U001');
