-- Stand-in for the SQL Server instance: its logins, the Master database's list of databases,
-- the head office's CONTROLLER and one sample Master and one sample POS database.
set client_min_messages = warning;
drop database if exists "Master" with (force);
drop database if exists "CONTROLLER" with (force);
drop database if exists "DemoMaster" with (force);
drop database if exists "DemoPOS" with (force);
drop role if exists sa;
drop role if exists belbenix;
create role sa login superuser password 'YOUR_SA_PASSWORD';
create role belbenix login password 'YOUR_CONTROLLER_PASSWORD';
create database "Master" owner sa;
create database "CONTROLLER" owner sa;
create database "DemoMaster" owner sa;
create database "DemoPOS" owner sa;

\connect "Master"
create view sysdatabases as select datname::text as name from pg_database;

\connect "CONTROLLER"
create table bin (master bytea, pos bytea);
insert into bin values ('THE MASTER last version'::bytea, 'POS last version'::bytea);
create table masterscript (id int primary key, script text);
insert into masterscript values (1, 'alter table poststk add column if not exists qty int'), (2, 'update poststk set qty = 0 where qty is null');
create table posscript (id int primary key, script text);
insert into posscript values (1, 'alter table expenses add column if not exists note text');
create table vwfullreportmap (name text, data bytea, isposreport int, companyname text);
insert into vwfullreportmap values ('Sales', 'Sales report, new'::bytea, 0, 'DemoMaster'),
    ('Stock', 'Stock report'::bytea, 0, 'DemoMaster'), ('Receipt', 'Receipt report'::bytea, 1, 'DemoMaster');
grant select on all tables in schema public to belbenix;

\connect "DemoMaster"
create table poststk (id int);
insert into poststk values (1), (2);
create table transactionsdetails (id int);
insert into transactionsdetails values (1);
create table reports (id serial primary key, name text, data bytea);
insert into reports (name, data) values ('Sales', 'Sales report, old'::bytea);

\connect "DemoPOS"
create table header (id int);
insert into header values (1);
create table expenses (id int);
insert into expenses values (1);
create table config (headoffice_db_name text);
insert into config values ('DemoMaster');
create table reports (id serial primary key, name text, data bytea);
insert into reports (name, data) values ('Receipt', 'Receipt report, old'::bytea);
