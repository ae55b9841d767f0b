-- CalleRo's database: tables and the rows the pages need. Loaded into schema dbo.
CREATE EXTENSION IF NOT EXISTS pgcrypto SCHEMA public;

CREATE TABLE Carrier (
    carrierID serial PRIMARY KEY,
    carrierName varchar(50) NOT NULL,
    carrierGateway varchar(100) NOT NULL
);

CREATE TABLE Organization (
    orgID serial PRIMARY KEY,
    orgName varchar(100) NOT NULL,
    orgCity varchar(50)
);

CREATE TABLE contact (
    contactID serial PRIMARY KEY,
    contactFirstName varchar(50) NOT NULL,
    contactLastName varchar(50) NOT NULL,
    contactEmail varchar(100) NOT NULL UNIQUE,
    contactCellNumber varchar(20) NOT NULL UNIQUE,
    contactCarrierID int REFERENCES Carrier,
    contactPassword text NOT NULL,
    contactIsAdmin int NOT NULL DEFAULT 0,
    contactOrgID int REFERENCES Organization,
    contactAccessLevel int NOT NULL DEFAULT 1
);

CREATE TABLE xref_Contact_Org (
    contactID int NOT NULL REFERENCES contact,
    orgID int NOT NULL REFERENCES Organization,
    PRIMARY KEY (contactID, orgID)
);

CREATE TABLE Station (
    stationID serial PRIMARY KEY,
    stationName varchar(50),
    stationType varchar(50),
    stationNumber int,
    stationCity varchar(50),
    stationState varchar(2)
);

CREATE TABLE xref_Contact_Station (
    xrefID serial PRIMARY KEY,
    contactID int NOT NULL REFERENCES contact,
    stationID int NOT NULL REFERENCES Station,
    UNIQUE (contactID, stationID)
);

-- How a contact wants a station's tones: one row per contact and station.
CREATE TABLE AlertStationSettings (
    alertID serial PRIMARY KEY,
    contactID int NOT NULL REFERENCES contact,
    stationID int NOT NULL REFERENCES Station,
    SMS boolean NOT NULL DEFAULT true,
    MMS boolean NOT NULL DEFAULT false,
    Email boolean NOT NULL DEFAULT false,
    Cell boolean NOT NULL DEFAULT false,
    UNIQUE (contactID, stationID)
);

CREATE TABLE AlertInterval (
    intervalID serial PRIMARY KEY,
    intervalName varchar(50) NOT NULL
);

CREATE TABLE AlertMode (
    modeID serial PRIMARY KEY,
    modeName varchar(50) NOT NULL
);

CREATE TABLE AlertSchedule (
    scheduleID serial PRIMARY KEY,
    contactID int NOT NULL REFERENCES contact,
    stationID int NOT NULL REFERENCES Station,
    intervalID int NOT NULL REFERENCES AlertInterval,
    modeID int NOT NULL REFERENCES AlertMode
);

-- Dispatch recordings: the newest is the master pages' "last dispatch".
CREATE TABLE Recording (
    recordingID serial PRIMARY KEY,
    stationID int NOT NULL REFERENCES Station,
    recording timestamp NOT NULL
);

CREATE TABLE DrivingDirections (
    directionID serial PRIMARY KEY,
    destination varchar(100) NOT NULL,
    instruction varchar(200) NOT NULL,
    miles numeric(6, 1)
);

INSERT INTO Carrier (carrierName, carrierGateway) VALUES
    ('Verizon', 'vtext.com'), ('AT&T', 'txt.att.net'), ('T-Mobile', 'tmomail.net'), ('Sprint', 'messaging.sprintpcs.com');
INSERT INTO Organization (orgName, orgCity) VALUES ('Cedar Valley Fire District', 'Cedar Valley');
INSERT INTO Station (stationName, stationType, stationNumber, stationCity, stationState) VALUES
    ('Cedar Valley', 'Fire', 1, 'Cedar Valley', 'IA'),
    ('Cedar Valley', 'EMS', 2, 'Cedar Valley', 'IA'),
    ('North Ridge', 'Fire', 12, 'North Ridge', 'IA'),
    ('Lake Township', 'Fire', 7, 'Lakeview', 'IA');
INSERT INTO contact (contactFirstName, contactLastName, contactEmail, contactCellNumber, contactCarrierID, contactPassword, contactIsAdmin, contactOrgID, contactAccessLevel)
    VALUES ('Alex', 'Admin', 'admin@callero.example', '5550100', 1, public.crypt('admin', public.gen_salt('bf')), 1, 1, 3);
INSERT INTO xref_Contact_Org (contactID, orgID) VALUES (1, 1);
INSERT INTO xref_Contact_Station (contactID, stationID) VALUES (1, 1);
INSERT INTO AlertStationSettings (contactID, stationID) VALUES (1, 1);
INSERT INTO AlertInterval (intervalName) VALUES ('Always'), ('Weekdays'), ('Weekends'), ('Nights');
INSERT INTO AlertMode (modeName) VALUES ('SMS'), ('MMS'), ('E-mail'), ('Phone call');
INSERT INTO Recording (stationID, recording) VALUES (1, '2026-01-01 08:00:00');
INSERT INTO DrivingDirections (destination, instruction, miles) VALUES
    ('Cedar Valley Station 1', 'North on Main St to 3rd Ave', 1.2),
    ('North Ridge Station 12', 'East on Highway 30, left on Ridge Rd', 6.5);
