-- SEED DATA standing in for the masters and bills of the rest of the program: a small lab to open
-- the page on. Users: U1 holds every right of the page, U2 none.
INSERT INTO hospital VALUES ('H1', 'Mes City Hospital');
INSERT INTO lab VALUES ('LB1', 'H1', 'Blood Bank', 'Y', 'Y');
INSERT INTO usermenu VALUES ('H1', 'U1', 'LR', 'ALLOW_LABTECH_CHANGE'), ('H1', 'U1', 'LR', 'PROVI_RESULTMARK_INENTRY'),
    ('H1', 'U1', 'LR', 'ALLOW_TO_VIEW_HIDDEN_RESU');
INSERT INTO labtechnician VALUES ('LT1', 'Anita Joseph', 'U1'), ('LT2', 'Rahul Menon', 'U2');
INSERT INTO patient VALUES ('P1001', 'Mr', 'John Mathew', 'M', 5, 3, 0, 'GN'),
    ('P1002', 'Mrs.', 'Leela Nair', 'F', 42, 0, 0, 'VI'),
    ('P1003', 'Baby', 'Arun', 'M', 0, 0, 12, 'GN');
INSERT INTO doctor VALUES ('D1', 'Dr. Suresh Kumar'), ('D2', 'Dr. Priya Das');
INSERT INTO bill VALUES ('B100', '1', 'BL/26/100', 'H1', 'P1001', 'D1', 'O'), ('B100', '2', 'BL/26/100', 'H1', 'P1001', 'D1', 'I'),
    ('B200', '1', 'BL/26/200', 'H1', 'P1002', 'D2', 'I'), ('B300', '1', 'BL/26/300', 'H1', 'P1003', 'D2', 'I');
INSERT INTO procedure VALUES ('L101', 'BLOOD GROUP & RH TYPING', 'PG1', 60), ('L201', 'HAEMOGLOBIN', 'PG2', 120),
    ('L202', 'ESR', 'PG2', 120);
INSERT INTO testresult (bmc_slno, bmc_cnt, pd_code, tsc_pdcodesub, pdc_testreptype, lb_code, smc_slno, tsd_sampletime, tsc_worklistno, tsc_entrydone) VALUES
    ('B100', '1', 'L101', 'L101', 'A', 'LB1', 'S5001', now() - interval '20 minutes', 'W11', 'N'),
    ('B100', '1', 'L201', 'L201', 'A', 'LB1', 'S5002', now() - interval '3 hours', 'W12', 'Y'),
    ('B100', '2', 'L202', 'L202', 'A', 'LB1', 'S5003', now() - interval '1 hours', 'W13', 'Y'),
    ('B200', '1', 'L101', 'L101', 'A', 'LB1', 'S6001', now() - interval '40 minutes', 'W21', 'N'),
    ('B300', '1', 'L101', 'L101', 'A', 'LB1', 'S7001', now() - interval '90 minutes', 'W31', 'N');
-- Reactions: anti-A, anti-B, anti-AB, anti-D, A cells, B cells, O cells, self control, lectin, anti-H.
INSERT INTO bloodgroup VALUES
    ('APOS', 'A Positive', 'P', 'P', 'N', 'P', 'P', 'N', 'P', 'N', 'N', 'P', 'N'),
    ('ANEG', 'A Negative', 'N', 'P', 'N', 'P', 'N', 'N', 'P', 'N', 'N', 'P', 'N'),
    ('BPOS', 'B Positive', 'P', 'N', 'P', 'P', 'P', 'P', 'N', 'N', 'N', 'N', 'N'),
    ('BNEG', 'B Negative', 'N', 'N', 'P', 'P', 'N', 'P', 'N', 'N', 'N', 'N', 'N'),
    ('ABPOS', 'AB Positive', 'P', 'P', 'P', 'P', 'P', 'N', 'N', 'N', 'N', 'P', 'N'),
    ('ABNEG', 'AB Negative', 'N', 'P', 'P', 'P', 'N', 'N', 'N', 'N', 'N', 'P', 'N'),
    ('OPOS', 'O Positive', 'P', 'N', 'N', 'N', 'P', 'P', 'P', 'N', 'N', 'N', 'P'),
    ('ONEG', 'O Negative', 'N', 'N', 'N', 'N', 'N', 'P', 'P', 'N', 'N', 'N', 'P');
