-- Sample rows for trying the form: receipts of 2026-12-01 and 2026-12-02.
insert into hmconsultants values (1, 'Dr. Anil Mehta'), (2, 'Dr. Sara Khan'), (3, 'Dr. John Peters');

insert into hmservices values (10, 'XRay', 0), (20, 'Blood', 0), (30, 'ECG', 1);

insert into HMRecMast values
('R0001', '2026-12-01', 1001, 'Ravi Kumar', 'Dr. Anil Mehta', 'MORNING', 500, 0, 0, 1200, 100, 0, 1100, 0, 0, 1100, 0, 0),
('R0002', '2026-12-01', 1002, 'Lina Das', 'Dr. Sara Khan', 'AFTERNOON', 400, 150, 0, 850, 0, 200, 300, 0, 200, 500, 150, 0),
('R0003', '2026-12-01', 1003, 'Omar Ali', 'Dr. Anil Mehta', 'EVENING', 500, 0, 0, 500, 0, 0, 0, 0, 0, 0, 500, 1),
('R0004', '2026-12-02', 1001, 'Ravi Kumar', 'Dr. John Peters', 'MORNING', 300, 0, 2000, 2600, 0, 0, 0, 2600, 0, 2600, 0, 0),
('R0005', '2026-12-02', 1004, 'Mary Joseph', 'Dr. Sara Khan', 'EVENING', 400, 0, 0, 700, 50, 0, 650, 0, 0, 650, 0, 0);

insert into hmrectran values
('R0001', 'TESTS', 10, 400), ('R0001', 'TESTS', 20, 200), ('R0001', 'TESTS', 20, 100),
('R0002', 'TESTS', 20, 300),
('R0003', 'TESTS', 10, 400),
('R0004', 'TESTS', 30, 300),
('R0005', 'TESTS', 10, 300);
