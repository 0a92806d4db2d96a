CREATE FUNCTION `f_plugin_ixrotix_gz_alert_rw`(p_id BIGINT) RETURNS TEXT READS SQL DATA
RETURN (SELECT CONCAT_WS('\r\n', CONCAT('Attack Type: ', f_plugin_ixrotix_gz_alert_getStatus(h.`attackType`)), CONCAT('Attack Source: ', h.`attackSource`), CONCAT('Items Protected: ', h.`itemCount`), CONCAT('Detected On: ', h.`detectedOn`)) FROM `plugin_ixrotix_gz_history_rw` h WHERE h.`id` = p_id)
