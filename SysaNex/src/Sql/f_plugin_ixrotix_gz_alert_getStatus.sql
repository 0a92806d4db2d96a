CREATE FUNCTION `f_plugin_ixrotix_gz_alert_getStatus`(p_status VARCHAR(250)) RETURNS VARCHAR(250) DETERMINISTIC
RETURN f_plugin_ixrotix_gz_ucfirst_words(REPLACE(IF(p_status REGEXP '^(avc|aph|uc|fw|nad|rw)_', SUBSTRING(p_status, LOCATE('_', p_status) + 1), p_status), '_', ' '))
