CREATE TABLE `plugin_ixrotix_gz_history_sa_files` (
  `id` BIGINT(20) NOT NULL AUTO_INCREMENT,
  `eventGuid` VARCHAR(50) NULL, `filePath` VARCHAR(1000) NULL, `fileSize` VARCHAR(50) NULL, `remediationAction` VARCHAR(50) NULL,
  PRIMARY KEY (`id`), INDEX `eventGuid` (`eventGuid`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
