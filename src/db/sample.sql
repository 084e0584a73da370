-- Two sample patients for trying the screen: IP0001 has a room, IP0002 has none.
INSERT INTO DOCTOR VALUES ('D001', 'Anil Kumar'), ('D002', 'Meera Nair') ON CONFLICT DO NOTHING;
INSERT INTO ROOM VALUES ('R101', 'Room 101') ON CONFLICT DO NOTHING;
INSERT INTO PATIENT VALUES ('P0001', 'RAMESH..BABU', 'M', 70, 2, 0), ('P0002', 'lakshmi devi', 'F', 0, 3, 12) ON CONFLICT DO NOTHING;
INSERT INTO ADMISSION VALUES
    ('IP0001', 'P0001', 'D001', '2026-12-01 09:30:00', 'NS-2 Medical Ward', 'Private', 'R101', 'B-12'),
    ('IP0002', 'P0002', 'D002', '2026-12-10 22:15:00', 'NICU', 'General', NULL, 'G-3')
ON CONFLICT DO NOTHING;
