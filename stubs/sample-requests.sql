-- Stand-in for the rest of the hospital system, which keeps its hospitals and users and raises the cleaning requests:
-- one hospital, two users and a few sample requests (one for each current status, one on hold, two priorities).
TRUNCATE HK_CLEANING, USER_CONTROL, HK_CONFIG;
INSERT INTO HK_CONFIG VALUES ('HO1', 'OUT1');
INSERT INTO USER_CONTROL VALUES ('U1', 'Nurse Mary'), ('U2', 'Ward Clerk John');
INSERT INTO HK_CLEANING (REQ_NO, REQ_DATE, REQ_USER, REQ_LOCATION, REQ_CLPLACE, REQ_PLACECODE, REQ_PRIORITY, REQ_REASON, REQ_REMARKS, REQ_CURRENTSTATUS, REQ_STATUS) VALUES
    ('CR0001', '2026-12-01 08:00', 'U1', 'Ward A Bed 1', 'BED', 'WA01', 2, 'Discharge', 'Linen change', 'R', 'P'),
    ('CR0002', '2026-12-01 09:00', 'U1', 'Ward A Bed 2', 'BED', 'WA02', 1, 'Spillage', 'Urgent', 'N', 'P'),
    ('CR0003', '2026-12-01 10:00', 'U2', 'Isolation Room', 'LOC', 'ISO1', 1, 'Infection', '', 'F', 'P'),
    ('CR0004', '2026-12-01 11:00', 'U2', 'Ward B Bed 4', 'BED', 'WB04', 2, 'Wall repair', '', 'E', 'P'),
    ('CR0005', '2026-12-01 12:00', 'U1', 'Operating Theatre 2', 'LOC', 'OT2', 2, 'After surgery', '', 'G', 'P'),
    ('CR0006', '2026-12-01 13:00', 'U2', 'Ward C Bed 6', 'BED', 'WC06', 2, 'Broken bed', '', 'I', 'P'),
    ('CR0007', '2026-12-01 14:00', 'U1', 'Ward C Bed 7', 'BED', 'WC07', 2, 'Discharge', 'Patient still in room', 'R', 'H'),
    ('CR0008', '2026-11-30 07:00', 'U2', 'Ward D Bed 8', 'BED', 'WD08', 1, 'Discharge', '', 'R', 'C');
