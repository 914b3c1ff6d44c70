-- A small sample to try the form with: the signed-in user is U001 of hospital 1 (web/Web.config).

INSERT INTO departments VALUES
    ('D01', 'General Medicine'),
    ('D02', 'General Surgery'),
    ('D03', 'Pathology');

INSERT INTO doctors VALUES
    ('DR01', 'Dr. Anil Kumar', 'D01'),
    ('DR02', 'Dr. Meera Nair', 'D02'),
    ('DR03', 'Dr. Joseph Mathew', 'D03'),
    ('DR04', 'Dr. Lakshmi Rao', 'D03');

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
