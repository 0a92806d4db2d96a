SELECT c.`ComputerID` AS `computerId`
FROM `computers` c
LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON cm.`ClientID` = c.`ClientID` AND cm.`GZCustomerID` <> ''
LEFT JOIN `plugin_ixrotix_gz_computers` gzc ON gzc.`computerId` = c.`ComputerID`
WHERE LOCATE('mac', c.`OS`) = 0 AND LOCATE('microsoft', c.`OS`) = 0
AND c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE)
AND IFNULL(gzc.`excludeInstall`, 0) <> 1
AND (gzc.`computerId` IS NULL OR gzc.`lastUpdated` < DATE_SUB(NOW(), INTERVAL 720 MINUTE))
AND (cm.`ClientID` IS NOT NULL OR 2 = (SELECT COUNT(*) FROM `plugin_ixrotix_gz_settings` s WHERE s.`name` IN ('UseRmmIntegration', 'RmmUnificationRegistrationStatus') AND s.`value` = '1') AND EXISTS (SELECT 1 FROM `plugin_ixrotix_gz_deployment` d WHERE d.`ClientID` = c.`ClientID`))
