CREATE TABLE `plugin_ixrotix_gz_protocols` (
  `protocolId` VARCHAR(10) NOT NULL,
  `name`       VARCHAR(50) NULL DEFAULT NULL,
  PRIMARY KEY (`protocolId`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
