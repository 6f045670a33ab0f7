-- The WorxFlow tables, in SQL that SQL Server and MariaDB both take.
create table workflows (wf_id int primary key, name varchar(100));
create table workflow_items (wf_item_id int primary key, wf_id int, seq_no int, name varchar(100), screen_id int,
  category_id int, assembly_name varchar(255), module_name varchar(255), params varchar(255), row_type char(1));
create table patients (patient_id int primary key, first_name varchar(50), last_name varchar(50));
create table cases (case_id int primary key, patient_id int, description varchar(255));
create table visits (visit_id int primary key, patient_id int, case_id int, visit_date datetime, note_completed char(1));
create table checked_in (patient_id int, status varchar(20), checked_out_dt datetime);
create table patient_alerts (alert_id int primary key, patient_id int, case_id int, alert_type_id int,
  status varchar(20), show_when varchar(30), occurs varchar(30), counter int, counter_multiple varchar(100),
  start_dt datetime, end_dt datetime, alert_text varchar(1000));
create table visit_notes (visit_id int, note_type int, patient_id int, case_id int, note_text varchar(4000),
  primary key (visit_id, note_type));
create table screen_data (visit_id int, screen_id int, control_name varchar(100), control_value varchar(4000),
  primary key (visit_id, screen_id, control_name));
