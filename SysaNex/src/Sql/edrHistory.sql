SELECT c.`ComputerID`, cl.`Name` AS `client`, l.`Name` AS `location`, c.`Name` AS `computer`, h.`id`, h.`incidentId`, h.`detectionName`, h.`attackTypes`, h.`severity`, h.`severityScore`, h.`mainAction`, h.`filePath`, h.`processPath`, h.`attCkId`, h.`userName`, h.`timestamp`
FROM `plugin_ixrotix_gz_history_edr` h
JOIN `computers` c ON c.`ComputerID` = h.`computerId`
JOIN `clients` cl ON cl.`ClientID` = c.`ClientID`
JOIN `locations` l ON l.`LocationID` = c.`LocationID`
JOIN `usersec` us ON us.`ComputerID` = c.`ComputerID`
JOIN `users` u ON u.`UserID` = us.`UserID`
WHERE u.`Name` = @UserName
