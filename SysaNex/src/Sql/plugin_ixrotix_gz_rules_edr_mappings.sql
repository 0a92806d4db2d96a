CREATE TABLE `plugin_ixrotix_gz_rules_edr_mappings` (
  `ruleId`     INT(11) NOT NULL,
  `clientId`   INT(11) NOT NULL,
  `enabled`    TINYINT(1) NOT NULL DEFAULT 0,
  `bridatixId` VARCHAR(50) NULL DEFAULT NULL,
  PRIMARY KEY (`ruleId`, `clientId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
