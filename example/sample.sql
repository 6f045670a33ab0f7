-- Sample data for the example and the tests. Dates are written yyyymmdd, which SQL Server and
-- MariaDB both read.
delete from workflows;
delete from workflow_items;
delete from patients;
delete from cases;
delete from visits;
delete from checked_in;
delete from patient_alerts;
delete from visit_notes;
delete from screen_data;

insert into workflows (wf_id, name) values (1, 'Treatment Visit');
insert into workflows (wf_id, name) values (2, 'Patient Kiosk');
insert into workflows (wf_id, name) values (3, 'Kiosk Sign-Out');
insert into workflows (wf_id, name) values (-2, 'Initial Exam');

insert into workflow_items values (101, 1, 1, 'Subjective', 10, 1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (102, 1, 2, 'Objective', 11, 1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (103, 1, 3, 'Assessment', 12, 1, 'WorxFlowExample.exe', 'WorxFlowExample.ItemScreen', '', 'D');
insert into workflow_items values (104, 1, 4, 'Plan', 13, 1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (105, 1, 5, 'Progress Notes', 14, 1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (201, 2, 1, 'Welcome', 1000, 2, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (202, 2, 2, 'Your Symptoms', 1001, 2, 'WorxFlowExample.exe', 'WorxFlowExample.KioskScreen', '', 'D');
insert into workflow_items values (203, 2, 3, 'Medical History', 1002, 2, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (204, 2, 4, 'Neck Disability Index', 2001, -1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', 'neck', 'O');
insert into workflow_items values (205, 2, 5, 'Back Pain Questionnaire', 2002, -2, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', 'back', 'O');
insert into workflow_items values (206, 2, 6, 'Thank You', 1003, 2, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (302, 3, 1, 'Welcome', 1000, 2, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (301, 3, 2, 'Goodbye', 1010, 2, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (401, -2, 1, 'History', 20, 1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');
insert into workflow_items values (402, -2, 2, 'Examination', 21, 1, 'WorxFlowExample.exe', 'WorxFlowExample.PlainScreen', '', 'D');

insert into patients values (1, 'John', 'Smith');
insert into patients values (2, 'Mary', 'Jones');
insert into cases values (1, 1, 'Low back pain after lifting');
insert into cases values (2, 2, 'Neck strain');
insert into visits values (1, 1, 1, '20261201', 'Y');
insert into visits values (2, 1, 1, '20261208', 'Y');
insert into visits values (3, 1, 1, '20261215', 'N');
insert into visits values (4, 2, 2, '20261215', 'Y');
insert into checked_in values (1, 'CheckedIn', null);
insert into checked_in values (2, 'CheckedIn', null);

-- Patient 1's alerts, one of each kind; the case has three visits.
insert into patient_alerts values (1, 1, 1, 1, 'Active', 'Visit Started', 'Next Time', 0, '', null, null, 'Ask about the x-ray results');
insert into patient_alerts values (2, 1, 1, 1, 'Active', 'Visit Started', 'Every Time', 0, '', null, null, 'Allergic to latex');
insert into patient_alerts values (3, 1, 1, 1, 'Active', 'Visit Started', 'Every ? Visits', 3, '', null, null, 'Re-examine every third visit');
insert into patient_alerts values (4, 1, 1, 1, 'Active', 'Visit Started', 'Every ? Visits', 2, '', null, null, 'Posture check every second visit');
insert into patient_alerts values (5, 1, 1, 1, 'Active', 'Visit Started', 'Every ? Visits', 0, '1, 3, 12', null, null, 'Progress report at visits 1, 3 and 12');
insert into patient_alerts values (6, 1, 1, 1, 'Active', 'Visit Started', 'After ? Date', 0, '', '20260101', null, 'Insurance renewed this year');
insert into patient_alerts values (7, 1, 1, 1, 'Active', 'Visit Started', 'After ? Date', 0, '', '20990101', null, 'Not yet due');
insert into patient_alerts values (8, 1, 1, 1, 'Active', 'Visit Started', 'Between ? Dates', 0, '', '20260101', '20991231', 'Winter exercise plan');
insert into patient_alerts values (9, 1, 1, 1, 'Active', 'Visit Started', 'Between ? Dates', 0, '', '20260101', null, 'Open-ended dates');
insert into patient_alerts values (14, 1, 1, 1, 'Active', 'Visit Started', 'Between ? Dates', 0, '', '20250101', '20250601', 'Last year''s plan');
insert into patient_alerts values (10, 1, 1, 1, 'Inactive', 'Visit Started', 'Every Time', 0, '', null, null, 'Inactive alert');
insert into patient_alerts values (11, 1, 1, 1, 'Active', 'Patient Selected', 'Every Time', 0, '', null, null, 'Shown on patient selection');
insert into patient_alerts values (12, 1, 1, 0, 'Active', 'Visit Started', 'Every Time', 0, '', null, null, 'No alert type');
insert into patient_alerts values (13, 2, 2, 1, 'Active', 'Visit Started', 'Every Time', 0, '', null, null, 'Mary prefers mornings');
