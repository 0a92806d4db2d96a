CREATE TABLE `plugin_ixrotix_gz_rules_edr` (
  `ruleId`       INT(11) NOT NULL AUTO_INCREMENT,
  `type`         INT(11) NOT NULL DEFAULT 0,
  `name`         VARCHAR(250) NOT NULL DEFAULT '',
  `status`       INT(11) NULL DEFAULT NULL,
  `description`  TEXT NULL,
  `settings`     MEDIUMTEXT NULL,
  `tags`         TEXT NULL,
  `dateModified` TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP ON UPDATE CURRENT_TIMESTAMP,
  PRIMARY KEY (`ruleId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
