-- Stand-in for the RMM host's audit trail: one row per change a plug-in records
-- (who, what, old value -> new value), written by SysaNex's auditFunctions.
CREATE TABLE IF NOT EXISTS `audit` (
  `AuditID`  INT NOT NULL AUTO_INCREMENT,
  `DateTime` DATETIME NOT NULL,
  `UserName` VARCHAR(255) NOT NULL DEFAULT '',
  `Action`   VARCHAR(1024) NOT NULL DEFAULT '',
  `OldValue` TEXT NULL,
  `NewValue` TEXT NULL,
  PRIMARY KEY (`AuditID`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;
