SELECT c.`ComputerID`
FROM `computers` c
LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON cm.`ClientID` = c.`ClientID` AND cm.`GZCustomerID` <> ''
JOIN `plugin_ixrotix_gz_deployment` d ON d.`ClientID` = c.`ClientID` AND d.`LocationID` = c.`LocationID`
LEFT JOIN `plugin_ixrotix_gz_computers` gzc ON gzc.`computerId` = c.`ComputerID`
WHERE c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE)
AND IFNULL(gzc.`excludeInstall`, 0) <> 1
AND IFNULL(gzc.`installState`, 0) = 0
AND 1 = IF(c.`OS` LIKE '%Windows%', IF(c.`OS` LIKE '%Server%', d.`Servers`, d.`Workstations`), IF(c.`OS` LIKE '%Mac%', d.`MacOS`, d.`Linux`))
AND NOT EXISTS (SELECT 1 FROM `commands` cmd WHERE cmd.`ComputerID` = c.`ComputerID` AND cmd.`Command` = @CmdID AND cmd.`DateUpdated` > DATE_SUB(NOW(), INTERVAL @deployRetry MINUTE))
AND (cm.`ClientID` IS NOT NULL OR 2 = (SELECT COUNT(*) FROM `plugin_ixrotix_gz_settings` s WHERE s.`name` IN ('UseRmmIntegration', 'RmmUnificationRegistrationStatus') AND s.`value` = '1'))
