CREATE FUNCTION `f_plugin_ixrotix_gz_alert_edr_compare`(p_lastId BIGINT, p_id BIGINT) RETURNS TINYINT READS SQL DATA
RETURN (SELECT COUNT(*) FROM `plugin_ixrotix_gz_history_edr` a JOIN `plugin_ixrotix_gz_history_edr` b ON b.`endpointId` = a.`endpointId` AND b.`incidentId` = a.`incidentId` WHERE a.`id` = p_lastId AND b.`id` = p_id)
