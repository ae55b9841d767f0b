-- The stored procedures the site calls, as PostgreSQL functions of the same names and parameter
-- names. Result types whose columns share a parameter's name are declared as types.

CREATE FUNCTION GetLastDispatch()
RETURNS TABLE (StationName text, Recording timestamp, RecordingID int) LANGUAGE sql AS $$
    SELECT s.stationName || ' ' || s.stationType || ' #' || s.stationNumber, r.recording, r.recordingID
    FROM Recording r JOIN Station s ON s.stationID = r.stationID
    ORDER BY r.recording DESC, r.recordingID DESC LIMIT 1
$$;

CREATE FUNCTION AddNewContact(aFirstName text, aLastName text, aCarrierID int, aCellNumber text, aPassword text, aEmail text, aOrgID int)
RETURNS void LANGUAGE sql AS $$
    WITH c AS (
        INSERT INTO contact (contactFirstName, contactLastName, contactCarrierID, contactCellNumber, contactPassword, contactEmail, contactOrgID)
        VALUES ($1, $2, $3, $4, public.crypt($5, public.gen_salt('bf')), $6, $7) RETURNING contactID)
    INSERT INTO xref_Contact_Org (contactID, orgID) SELECT contactID, $7 FROM c
$$;

CREATE FUNCTION GetMyOrganizations(contactID int)
RETURNS TABLE (orgID int, orgName varchar) LANGUAGE sql AS $$
    SELECT o.orgID, o.orgName FROM Organization o JOIN xref_Contact_Org x ON x.orgID = o.orgID
    WHERE x.contactID = $1 ORDER BY o.orgName
$$;

CREATE FUNCTION LinkContactToOrg(aContactID int, aOrgID int)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO xref_Contact_Org (contactID, orgID) VALUES ($1, $2) ON CONFLICT DO NOTHING
$$;

CREATE FUNCTION UpdateUserPassword(contactID int, contactCurrentPassword text, contactNewPassword text)
RETURNS text LANGUAGE sql AS $$
    WITH changed AS (
        UPDATE contact c SET contactPassword = public.crypt($3, public.gen_salt('bf'))
        WHERE c.contactID = $1 AND c.contactPassword = public.crypt($2, c.contactPassword) RETURNING 1)
    SELECT CASE WHEN EXISTS (SELECT 1 FROM changed) THEN 'Successful' ELSE 'badPassword' END
$$;

-- The contact whose e-mail and password match, for the control area's log-in.
CREATE FUNCTION ContactLogin(contactEmail text, contactPassword text)
RETURNS SETOF contact LANGUAGE sql AS $$
    SELECT * FROM contact c WHERE lower(c.contactEmail) = lower($1) AND c.contactPassword = public.crypt($2, c.contactPassword)
$$;

CREATE TYPE MemberRow AS (contactID int, memberName text, contactFirstName varchar, contactEmail varchar, contactCellNumber varchar);

-- The members of every organisation the contact belongs to.
CREATE FUNCTION GetContactUserList(contactID int)
RETURNS SETOF MemberRow LANGUAGE sql AS $$
    SELECT DISTINCT c.contactID, (c.contactFirstName || ' ' || c.contactLastName)::text, c.contactFirstName, c.contactEmail, c.contactCellNumber
    FROM contact c JOIN xref_Contact_Org m ON m.contactID = c.contactID
    JOIN xref_Contact_Org mine ON mine.orgID = m.orgID
    WHERE mine.contactID = $1 ORDER BY 2
$$;

CREATE TYPE MemberStationRow AS (contactID int, stationID int, StationName text);

-- The stations of those members.
CREATE FUNCTION GetContactUsers(contactID int)
RETURNS SETOF MemberStationRow LANGUAGE sql AS $$
    SELECT DISTINCT cs.contactID, s.stationID, (s.stationName || ' ' || s.stationType || ' - Station #' || s.stationNumber)::text
    FROM xref_Contact_Station cs JOIN Station s ON s.stationID = cs.stationID
    WHERE cs.contactID IN (SELECT m.contactID FROM xref_Contact_Org m JOIN xref_Contact_Org mine ON mine.orgID = m.orgID WHERE mine.contactID = $1)
    ORDER BY 1, 3
$$;

CREATE FUNCTION dbo_DeleteMemberStation(aContactID int, aStationID int)
RETURNS void LANGUAGE sql AS $$
    DELETE FROM AlertStationSettings WHERE contactID = $1 AND stationID = $2;
    DELETE FROM xref_Contact_Station WHERE contactID = $1 AND stationID = $2;
$$;

CREATE TYPE ContactStationRow AS (xrefID int, stationID int, contactID int, stationName varchar, stationType varchar,
    stationNumber int, stationCity varchar, stationState varchar, StationLabel text);

-- The contact's stations; column 1 is the station's id, column 8 its label.
CREATE FUNCTION GetContactStations(contactID int)
RETURNS SETOF ContactStationRow LANGUAGE sql AS $$
    SELECT cs.xrefID, s.stationID, cs.contactID, s.stationName, s.stationType, s.stationNumber, s.stationCity, s.stationState,
        (s.stationName || ' ' || s.stationType || ' - Station #' || s.stationNumber)::text
    FROM xref_Contact_Station cs JOIN Station s ON s.stationID = cs.stationID
    WHERE cs.contactID = $1 ORDER BY 9
$$;

CREATE FUNCTION InsertxrefContactStation(aContactID int, aStationID int)
RETURNS void LANGUAGE sql AS $$
    INSERT INTO xref_Contact_Station (contactID, stationID) VALUES ($1, $2) ON CONFLICT DO NOTHING;
    INSERT INTO AlertStationSettings (contactID, stationID) VALUES ($1, $2) ON CONFLICT DO NOTHING;
$$;

CREATE FUNCTION GetUserAlertStationSettings(contactID int)
RETURNS TABLE (stationID int, alertID int, SMS boolean, MMS boolean, Email boolean, Cell boolean) LANGUAGE sql AS $$
    SELECT a.stationID, a.alertID, a.SMS, a.MMS, a.Email, a.Cell
    FROM AlertStationSettings a JOIN xref_Contact_Station cs ON cs.contactID = a.contactID AND cs.stationID = a.stationID
    WHERE a.contactID = $1 ORDER BY a.stationID
$$;

CREATE FUNCTION UpdateUserAlertStationSettings(alertID int, sms boolean, mms boolean, email boolean, phone boolean)
RETURNS void LANGUAGE sql AS $$
    UPDATE AlertStationSettings a SET SMS = $2, MMS = $3, Email = $4, Cell = $5 WHERE a.alertID = $1
$$;

-- Replaces the contact's stations with the list given as ",1,2,3".
CREATE FUNCTION UpdateUserStationList(contactID int, stationID text)
RETURNS void LANGUAGE sql AS $$
    DELETE FROM AlertStationSettings a
    WHERE a.contactID = $1 AND a.stationID::text <> ALL (string_to_array($2, ','));
    DELETE FROM xref_Contact_Station cs
    WHERE cs.contactID = $1 AND cs.stationID::text <> ALL (string_to_array($2, ','));
    INSERT INTO xref_Contact_Station (contactID, stationID)
    SELECT $1, s.stationID FROM Station s WHERE s.stationID::text = ANY (string_to_array($2, ',')) ON CONFLICT DO NOTHING;
    INSERT INTO AlertStationSettings (contactID, stationID)
    SELECT $1, s.stationID FROM Station s WHERE s.stationID::text = ANY (string_to_array($2, ',')) ON CONFLICT DO NOTHING;
$$;
