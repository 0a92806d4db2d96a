SELECT c.`ComputerID`, cl.`Name` AS `client`, l.`Name` AS `location`, c.`Name` AS `computer`, h.`id`, h.`eventGuid`, h.`threatType`, h.`detectionTime`, f.`filePath`, f.`fileSize`, f.`remediationAction`
FROM `plugin_ixrotix_gz_history_sa` h
JOIN `computers` c ON c.`ComputerID` = h.`computerId`
JOIN `clients` cl ON cl.`ClientID` = c.`ClientID`
JOIN `locations` l ON l.`LocationID` = c.`LocationID`
JOIN `usersec` us ON us.`ComputerID` = c.`ComputerID`
JOIN `users` u ON u.`UserID` = us.`UserID`
LEFT JOIN `plugin_ixrotix_gz_history_sa_files` f ON f.`eventGuid` = h.`eventGuid`
WHERE u.`Name` = @UserName
