CREATE TABLE `plugin_ixrotix_gz_category_mapping` (
  `categoryGuid`   VARCHAR(50) NOT NULL,
  `categoryId`     INT(11) NOT NULL,
  `ScoreThreshold` INT NULL DEFAULT NULL,
  PRIMARY KEY (`categoryGuid`)
) COLLATE='utf8_general_ci' ENGINE=InnoDB
