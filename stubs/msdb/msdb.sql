-- Stand-in for SQL Server's msdb database on PostgreSQL: schema dbo with the tables the program
-- reads, under SQL Server's column names (ids are uuid, image/varbinary are bytea).
-- Run in the database msdb as its owner (setup.sh does); running it again changes nothing.

SET client_min_messages = warning;
CREATE SCHEMA IF NOT EXISTS dbo;
ALTER DATABASE msdb SET search_path = dbo, public;

-- DTS packages saved in SQL Server storage: one row per saved version.
CREATE TABLE IF NOT EXISTS dbo.sysdtspackages (
    name        varchar(128)  NOT NULL,
    id          uuid          NOT NULL,
    versionid   uuid          NOT NULL,
    description varchar(1024) NULL,
    categoryid  uuid          NOT NULL,
    createdate  timestamp     NULL,
    owner       varchar(128)  NOT NULL,
    packagedata bytea         NULL,
    owner_sid   bytea         NULL,
    packagetype integer       NOT NULL DEFAULT 0,
    PRIMARY KEY (id, versionid)
);

-- SQL Server Agent jobs, their steps and schedules.
CREATE TABLE IF NOT EXISTS dbo.sysjobs (
    job_id       uuid          NOT NULL PRIMARY KEY,
    name         varchar(128)  NOT NULL,
    enabled      smallint      NOT NULL DEFAULT 1,
    description  varchar(512)  NULL,
    date_created timestamp     NOT NULL DEFAULT now()
);

CREATE TABLE IF NOT EXISTS dbo.sysjobsteps (
    job_id    uuid          NOT NULL,
    step_id   integer       NOT NULL,
    step_name varchar(128)  NOT NULL,
    subsystem varchar(40)   NOT NULL,
    command   text          NULL,
    PRIMARY KEY (job_id, step_id)
);

CREATE TABLE IF NOT EXISTS dbo.sysjobschedules (
    schedule_id   integer NOT NULL,
    job_id        uuid    NOT NULL,
    next_run_date integer NOT NULL DEFAULT 0,
    next_run_time integer NOT NULL DEFAULT 0,
    PRIMARY KEY (schedule_id, job_id)
);
