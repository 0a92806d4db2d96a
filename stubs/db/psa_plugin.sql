-- Stand-in for the tables and settings of the host's PSA integration plug-in (another plug-in of the host,
-- which the plug-in's PSA pages read: CWManagePluginRepository.vb). Installed, enabled, pointed at the PSA
-- relay stand-in's company, with two clients mapped to PSA companies of stubs/Servers/seed.json.
CREATE TABLE IF NOT EXISTS `plugin_cw_config` (
  `configName`  VARCHAR(255) NOT NULL,
  `configValue` TEXT NULL,
  PRIMARY KEY (`configName`)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;
CREATE TABLE IF NOT EXISTS `plugin_cw_clientmapping` (
  `CWCompanyRecID` INT NOT NULL,
  `ClientID`       INT NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;
CREATE TABLE IF NOT EXISTS `plugin_cw_ignoredentities` (
  `CWTargetRecID` INT NOT NULL,
  `TargetType`    INT NOT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb3;
INSERT INTO `plugin_cw_config` (`configName`, `configValue`) VALUES
  ('plugin_cw_sychronizationclients', 'True'), ('plugin_cw_url', 'psa.rmm.example'),
  ('plugin_cw_integratorcompanyid', 'ixrotix_partner');
INSERT INTO `plugin_cw_clientmapping` (`CWCompanyRecID`, `ClientID`) VALUES (250, 1), (251, 2);
INSERT INTO `plugins` (`Name`, `Guid`, `Version`, `Enable`, `AgentLoaded`, `IISLoaded`) VALUES
  ('connectwise manage', '5f0c7a3e-1d2b-4c8e-9a61-7b3e2d4f6a10', '1.0.0.0', 1, 1, 1);
