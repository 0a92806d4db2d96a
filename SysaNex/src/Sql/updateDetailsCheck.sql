SELECT gzc.`computerId`, gzc.`endpointId`
FROM `plugin_ixrotix_gz_computers` gzc
JOIN `computers` c ON c.`ComputerID` = gzc.`computerId`
LEFT JOIN `plugin_ixrotix_gz_computers_gzdetails` d ON d.`endpointId` = gzc.`endpointId`
WHERE IFNULL(gzc.`endpointId`, '') <> ''
AND (d.`endpointId` IS NULL OR d.`lastUpdated` < DATE_SUB(NOW(), INTERVAL 60 MINUTE) OR d.`lastUpdated` < gzc.`lastModified`)
