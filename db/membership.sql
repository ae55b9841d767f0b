-- Site accounts for the framework's SqlMembershipProvider: its table and the aspnet_ procedures it
-- calls for creating users, signing in and changing passwords. A procedure's RETURN value is the
-- return_value column; other OUT columns are its output parameters.

CREATE TABLE aspnet_Membership (
    UserId uuid PRIMARY KEY,
    LoweredApplicationName varchar(256) NOT NULL,
    UserName varchar(256) NOT NULL,
    LoweredUserName varchar(256) NOT NULL,
    Password varchar(128) NOT NULL,
    PasswordFormat int NOT NULL,
    PasswordSalt varchar(128) NOT NULL,
    Email varchar(256),
    PasswordQuestion varchar(256),
    PasswordAnswer varchar(128),
    Comment text,
    IsApproved boolean NOT NULL,
    IsLockedOut boolean NOT NULL DEFAULT false,
    CreateDate timestamp NOT NULL,
    LastLoginDate timestamp NOT NULL,
    LastActivityDate timestamp NOT NULL,
    LastPasswordChangedDate timestamp NOT NULL,
    LastLockoutDate timestamp NOT NULL DEFAULT '1754-01-01',
    FailedPasswordAttemptCount int NOT NULL DEFAULT 0,
    FailedPasswordAttemptWindowStart timestamp NOT NULL DEFAULT '1754-01-01',
    FailedPasswordAnswerAttemptCount int NOT NULL DEFAULT 0,
    UNIQUE (LoweredApplicationName, LoweredUserName)
);

CREATE FUNCTION aspnet_CheckSchemaVersion(Feature text, CompatibleSchemaVersion text, OUT return_value int)
LANGUAGE sql AS $$
    SELECT CASE WHEN lower($1) = 'membership' AND $2 = '1' THEN 0 ELSE 1 END
$$;

-- 0 created, 6 duplicate user name, 7 duplicate e-mail.
CREATE FUNCTION aspnet_Membership_CreateUser(ApplicationName text, UserName text, Password text, PasswordSalt text,
    Email text, PasswordQuestion text, PasswordAnswer text, IsApproved boolean, CurrentTimeUtc timestamp,
    CreateDate timestamp, UniqueEmail boolean, PasswordFormat int, INOUT UserId uuid, OUT return_value int)
LANGUAGE plpgsql AS $$
BEGIN
    IF EXISTS (SELECT 1 FROM aspnet_Membership m WHERE m.LoweredApplicationName = lower($1) AND m.LoweredUserName = lower($2)) THEN
        return_value := 6;
    ELSIF $11 AND EXISTS (SELECT 1 FROM aspnet_Membership m WHERE m.LoweredApplicationName = lower($1) AND lower(m.Email) = lower($5)) THEN
        return_value := 7;
    ELSE
        INSERT INTO aspnet_Membership (UserId, LoweredApplicationName, UserName, LoweredUserName, Password, PasswordFormat,
            PasswordSalt, Email, PasswordQuestion, PasswordAnswer, IsApproved, CreateDate, LastLoginDate, LastActivityDate, LastPasswordChangedDate)
        VALUES ($13, lower($1), $2, lower($2), $3, $12, $4, $5, $6, $7, $8, $10, $10, $10, $10);
        return_value := 0;
    END IF;
END
$$;

CREATE FUNCTION aspnet_Membership_GetUserByName(UserName text, ApplicationName text, CurrentTimeUtc timestamp, UpdateLastActivity boolean)
RETURNS TABLE (Email varchar, PasswordQuestion varchar, Comment text, IsApproved boolean, CreateDate timestamp, LastLoginDate timestamp,
    LastActivityDate timestamp, LastPasswordChangedDate timestamp, UserId uuid, IsLockedOut boolean, LastLockoutDate timestamp)
LANGUAGE sql AS $$
    UPDATE aspnet_Membership m SET LastActivityDate = $3
    WHERE $4 AND m.LoweredApplicationName = lower($2) AND m.LoweredUserName = lower($1);
    SELECT m.Email, m.PasswordQuestion, m.Comment, m.IsApproved, m.CreateDate, m.LastLoginDate, m.LastActivityDate,
        m.LastPasswordChangedDate, m.UserId, m.IsLockedOut, m.LastLockoutDate
    FROM aspnet_Membership m WHERE m.LoweredApplicationName = lower($2) AND m.LoweredUserName = lower($1)
$$;

CREATE FUNCTION aspnet_Membership_GetPasswordWithFormat(ApplicationName text, UserName text, UpdateLastLoginActivityDate boolean, CurrentTimeUtc timestamp)
RETURNS TABLE (Password varchar, PasswordFormat int, PasswordSalt varchar, FailedPasswordAttemptCount int,
    FailedPasswordAnswerAttemptCount int, IsApproved boolean, LastLoginDate timestamp, LastActivityDate timestamp)
LANGUAGE sql AS $$
    SELECT m.Password, m.PasswordFormat, m.PasswordSalt, m.FailedPasswordAttemptCount, m.FailedPasswordAnswerAttemptCount,
        m.IsApproved, m.LastLoginDate, m.LastActivityDate
    FROM aspnet_Membership m WHERE m.LoweredApplicationName = lower($1) AND m.LoweredUserName = lower($2) AND NOT m.IsLockedOut
$$;

-- A right password clears the failures; a wrong one counts within the attempt window and locks the
-- account out at MaxInvalidPasswordAttempts.
CREATE FUNCTION aspnet_Membership_UpdateUserInfo(ApplicationName text, UserName text, IsPasswordCorrect boolean,
    UpdateLastLoginActivityDate boolean, MaxInvalidPasswordAttempts int, PasswordAttemptWindow int,
    CurrentTimeUtc timestamp, LastLoginDate timestamp, LastActivityDate timestamp, OUT return_value int)
LANGUAGE sql AS $$
    WITH f AS (
        SELECT m.UserId, CASE WHEN $3 THEN 0
            WHEN m.FailedPasswordAttemptWindowStart + make_interval(mins => $6) < $7 THEN 1
            ELSE m.FailedPasswordAttemptCount + 1 END AS failures
        FROM aspnet_Membership m WHERE m.LoweredApplicationName = lower($1) AND m.LoweredUserName = lower($2))
    UPDATE aspnet_Membership m SET
        FailedPasswordAttemptCount = f.failures,
        FailedPasswordAttemptWindowStart = CASE WHEN f.failures = 1 THEN $7 ELSE m.FailedPasswordAttemptWindowStart END,
        IsLockedOut = m.IsLockedOut OR f.failures >= $5,
        LastLockoutDate = CASE WHEN f.failures >= $5 THEN $7 ELSE m.LastLockoutDate END,
        LastLoginDate = CASE WHEN $3 AND $4 THEN $8 ELSE m.LastLoginDate END,
        LastActivityDate = CASE WHEN $3 AND $4 THEN $9 ELSE m.LastActivityDate END
    FROM f WHERE m.UserId = f.UserId;
    SELECT 0
$$;

CREATE FUNCTION aspnet_Membership_SetPassword(ApplicationName text, UserName text, NewPassword text, PasswordSalt text,
    CurrentTimeUtc timestamp, PasswordFormat int, OUT return_value int)
LANGUAGE sql AS $$
    WITH changed AS (
        UPDATE aspnet_Membership m SET Password = $3, PasswordSalt = $4, PasswordFormat = $6, LastPasswordChangedDate = $5
        WHERE m.LoweredApplicationName = lower($1) AND m.LoweredUserName = lower($2) RETURNING 1)
    SELECT CASE WHEN EXISTS (SELECT 1 FROM changed) THEN 0 ELSE 1 END
$$;
