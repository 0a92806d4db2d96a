SELECT c.`ComputerID`, cl.`Name` AS `client`, l.`Name` AS `location`, c.`Name` AS `computer`, h.`id`, h.`status`, h.`applicationPath`, h.`sourceIp`, h.`localPort`, IFNULL(p.`name`, h.`protocolId`) AS `protocol`, h.`lastBlocked`, h.`count`
FROM `plugin_ixrotix_gz_history_fw` h
JOIN `computers` c ON c.`ComputerID` = h.`computerId`
JOIN `clients` cl ON cl.`ClientID` = c.`ClientID`
JOIN `locations` l ON l.`LocationID` = c.`LocationID`
LEFT JOIN `plugin_ixrotix_gz_protocols` p ON p.`protocolId` = h.`protocolId`
JOIN `usersec` us ON us.`ComputerID` = c.`ComputerID`
JOIN `users` u ON u.`UserID` = us.`UserID`
WHERE u.`Name` = @UserName
