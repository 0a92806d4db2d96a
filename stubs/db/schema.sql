-- Stand-in for the RMM host's own database schema (`labtech`): only the host tables and columns the
-- plug-ins' SQL uses (specs/sql.md §2). Loaded by start.sh into a fresh database; seed rows are in seed.sql.

CREATE TABLE IF NOT EXISTS `clients` (
  `ClientID`  INT NOT NULL AUTO_INCREMENT,
  `Name`      VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ClientID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `locations` (
  `LocationID` INT NOT NULL AUTO_INCREMENT,
  `ClientID`   INT NOT NULL DEFAULT 0,
  `Name`       VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`LocationID`),
  KEY `ClientID` (`ClientID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `computers` (
  `ComputerID`  INT NOT NULL AUTO_INCREMENT,
  `ClientID`    INT NOT NULL DEFAULT 0,
  `LocationID`  INT NOT NULL DEFAULT 0,
  `Name`        VARCHAR(255) NOT NULL DEFAULT '',
  `OS`          VARCHAR(255) NOT NULL DEFAULT '',
  `LastContact` DATETIME NULL DEFAULT NULL,
  `MAC`         VARCHAR(50)  NOT NULL DEFAULT '',
  PRIMARY KEY (`ComputerID`),
  KEY `ClientID` (`ClientID`),
  KEY `LocationID` (`LocationID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `inv_operatingsystem` (
  `ComputerID` INT NOT NULL,
  `Name`       VARCHAR(255) NOT NULL DEFAULT '',
  `64bit`      TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- users / permissions
CREATE TABLE IF NOT EXISTS `users` (
  `UserID` INT NOT NULL AUTO_INCREMENT,
  `Name`   VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`UserID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- one row per (user, client) with ComputerID = 0 for client-level rights,
-- and one row per (user, computer) for computer-level rights.
CREATE TABLE IF NOT EXISTS `usersec` (
  `UserID`     INT NOT NULL,
  `ClientID`   INT NOT NULL DEFAULT 0,
  `ComputerID` INT NOT NULL DEFAULT 0,
  KEY `UserID` (`UserID`),
  KEY `ClientID` (`ClientID`),
  KEY `ComputerID` (`ComputerID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- agent commands
CREATE TABLE IF NOT EXISTS `commands` (
  `CmdID`       INT NOT NULL AUTO_INCREMENT,
  `ComputerID`  INT NOT NULL DEFAULT 0,
  `Command`     INT NOT NULL DEFAULT 0,
  `Parameters`  MEDIUMTEXT NULL,
  `Status`      INT NOT NULL DEFAULT 0,      -- 0 pending,1 ?,2 executing,3 success,4 failed
  `Output`      MEDIUMTEXT NULL,
  `FastTalk`    TINYINT NOT NULL DEFAULT 0,
  `DateUpdated` DATETIME NULL DEFAULT NULL,
  PRIMARY KEY (`CmdID`),
  KEY `ComputerID` (`ComputerID`),
  KEY `Command` (`Command`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `remotecommands` (
  `ID`   INT NOT NULL,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- server config / plugin registry
CREATE TABLE IF NOT EXISTS `config` (
  `LocalLTShare`  VARCHAR(255) NULL DEFAULT NULL,
  `RedirHostName` VARCHAR(255) NULL DEFAULT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `plugins` (
  `Name`        VARCHAR(255) NOT NULL DEFAULT '',
  `Guid`        VARCHAR(50)  NOT NULL,
  `Version`     VARCHAR(50)  NOT NULL DEFAULT '0.0.0.0',
  `Enable`      TINYINT NOT NULL DEFAULT 0,
  `AgentLoaded` TINYINT NOT NULL DEFAULT 0,
  `IISLoaded`   TINYINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`Guid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- monitors / alerting
CREATE TABLE IF NOT EXISTS `agents` (
  `AgentID`          INT NOT NULL AUTO_INCREMENT,
  `Name`             VARCHAR(255) NOT NULL DEFAULT '',
  `LocID`            INT NOT NULL DEFAULT 0,
  `ClientID`         INT NOT NULL DEFAULT 0,
  `ComputerID`       INT NOT NULL DEFAULT 0,
  `DriveID`          INT NOT NULL DEFAULT 0,
  `CheckAction`      INT NOT NULL DEFAULT 0,
  `AlertAction`      INT NOT NULL DEFAULT 0,
  `AlertMessage`     TEXT NULL,
  `ContactID`        INT NOT NULL DEFAULT 0,
  `interval`         INT NOT NULL DEFAULT 0,
  `Where`            VARCHAR(255) NOT NULL DEFAULT '',
  `What`             VARCHAR(1000) NOT NULL DEFAULT '',
  `DataOut`          TEXT NULL,
  `Comparor`         INT NOT NULL DEFAULT 0,
  `DataIn`           TEXT NULL,
  `LastScan`         DATETIME NULL DEFAULT NULL,
  `LastFailed`       DATETIME NULL DEFAULT NULL,
  `FailCount`        INT NOT NULL DEFAULT 0,
  `IDField`          VARCHAR(255) NOT NULL DEFAULT '',
  `AlertStyle`       INT NOT NULL DEFAULT 0,
  `Changed`          INT NOT NULL DEFAULT 0,
  `Last_date`        DATETIME NULL DEFAULT NULL,
  `Last_User`        VARCHAR(255) NOT NULL DEFAULT '',
  `ReportCategory`   INT NOT NULL DEFAULT 0,
  `TicketCategory`   INT NOT NULL DEFAULT 0,
  `Flags`            INT NOT NULL DEFAULT 0,
  `GUID`             VARCHAR(50) NOT NULL DEFAULT '',
  `WarningCount`     INT NOT NULL DEFAULT 0,
  `AgentDefaultGUID` VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (`AgentID`),
  KEY `GUID` (`GUID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `databasealerts` (
  `AgentID` INT NOT NULL,
  KEY `AgentID` (`AgentID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `alerttemplate` (
  `AlertActionID`  INT NOT NULL AUTO_INCREMENT,
  `Name`           VARCHAR(255) NOT NULL DEFAULT '',
  `Comment`        TEXT NULL,
  `Last_User`      VARCHAR(255) NOT NULL DEFAULT '',
  `Last_Date`      DATETIME NULL DEFAULT NULL,
  `Permission`     VARCHAR(255) NOT NULL DEFAULT '',
  `EditPermission` VARCHAR(255) NOT NULL DEFAULT '',
  `Guid`           VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (`AlertActionID`),
  KEY `Guid` (`Guid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `alerttemplates` (
  `AlertActionID` INT NOT NULL,
  `DayOfWeek`     INT NOT NULL DEFAULT 127,
  `TimeStart`     TIME NOT NULL DEFAULT '00:00:00',
  `TimeEnd`       TIME NOT NULL DEFAULT '23:59:00',
  `AlertAction`   INT NOT NULL DEFAULT 0,
  `ContactID`     INT NOT NULL DEFAULT 0,
  `UserID`        INT NOT NULL DEFAULT 0,
  `ScriptID`      INT NOT NULL DEFAULT 0,
  `Message`       TEXT NULL,
  `Trump`         INT NOT NULL DEFAULT 0,
  `WarningAction` INT NOT NULL DEFAULT 0,
  `Guid`          VARCHAR(50) NOT NULL DEFAULT '',
  KEY `AlertActionID` (`AlertActionID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ticket categories
CREATE TABLE IF NOT EXISTS `infocategory` (
  `ID`           INT NOT NULL AUTO_INCREMENT,
  `CategoryName` VARCHAR(255) NOT NULL DEFAULT '',
  `Related`      INT NOT NULL DEFAULT 0,
  `Keywords`     TEXT NULL,
  `Description`  TEXT NULL,
  `image`        VARCHAR(255) NOT NULL DEFAULT '',
  `ListHide`     INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- scripts
CREATE TABLE IF NOT EXISTS `scriptfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `ParentID` INT NOT NULL DEFAULT 0,
  `Name`     VARCHAR(255) NOT NULL DEFAULT '',
  `GUID`     VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (`FolderID`),
  KEY `GUID` (`GUID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `lt_scripts` (
  `ScriptId`          INT NOT NULL AUTO_INCREMENT,
  `FolderId`          INT NOT NULL DEFAULT 0,
  `ScriptName`        VARCHAR(255) NOT NULL DEFAULT '',
  `ScriptNotes`       TEXT NULL,
  `Permission`        VARCHAR(255) NOT NULL DEFAULT '',
  `EditPermission`    VARCHAR(255) NOT NULL DEFAULT '',
  `ComputerScript`    TINYINT NOT NULL DEFAULT 0,
  `LocationScript`    TINYINT NOT NULL DEFAULT 0,
  `MaintenanceScript` TINYINT NOT NULL DEFAULT 0,
  `FunctionScript`    TINYINT NOT NULL DEFAULT 0,
  `LicenseData`       MEDIUMTEXT NULL,
  `ScriptData`        MEDIUMTEXT NULL,
  `ScriptVersion`     INT NOT NULL DEFAULT 1,
  `ScriptGuid`        VARCHAR(50) NOT NULL DEFAULT '',
  `ScriptFlags`       INT NOT NULL DEFAULT 0,
  `Parameters`        TEXT NULL,
  PRIMARY KEY (`ScriptId`),
  KEY `ScriptGuid` (`ScriptGuid`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- saved searches (UI filters)
CREATE TABLE IF NOT EXISTS `searchfolders` (
  `FolderID` INT NOT NULL AUTO_INCREMENT,
  `Name`     VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`FolderID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `sensorchecks` (
  `SensID`    INT NOT NULL AUTO_INCREMENT,
  `Name`      VARCHAR(255) NOT NULL DEFAULT '',
  `FolderID`  INT NOT NULL DEFAULT 0,
  `QueryType` INT NOT NULL DEFAULT 0,
  `SQL`       TEXT NULL,
  PRIMARY KEY (`SensID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

-- ---------------------------------------------------------------- referenced only by dead code
CREATE TABLE IF NOT EXISTS `virusscanners` (
  `VScanID` INT NOT NULL AUTO_INCREMENT,
  `GUID`    VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (`VScanID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

CREATE TABLE IF NOT EXISTS `dbaseagentcontrol` (
  `Command` INT NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;

