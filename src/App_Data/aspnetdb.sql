-- The one table that the site's membership provider (Mono's SqliteMembershipProvider) works on.
-- start.sh creates App_Data/aspnetdb.sqlite from this file when it is missing.
CREATE TABLE Users (
  pId CHAR(36) PRIMARY KEY,
  Username TEXT,
  ApplicationName TEXT,
  Email TEXT,
  Comment TEXT,
  Password TEXT,
  PasswordQuestion TEXT,
  PasswordAnswer TEXT,
  IsApproved BOOLEAN,
  LastActivityDate DATETIME,
  LastLoginDate DATETIME,
  LastPasswordChangedDate DATETIME,
  CreationDate DATETIME,
  IsLockedOut BOOLEAN,
  LastLockedOutDate DATETIME,
  FailedPasswordAttemptCount INTEGER,
  FailedPasswordAttemptWindowStart DATETIME,
  FailedPasswordAnswerAttemptCount INTEGER,
  FailedPasswordAnswerAttemptWindowStart DATETIME
);
