CREATE FUNCTION `f_plugin_ixrotix_gz_ucfirst_words`(p_text TEXT) RETURNS TEXT DETERMINISTIC
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE r TEXT DEFAULT IFNULL(p_text, '');
  WHILE i <= CHAR_LENGTH(r) DO
    IF i = 1 OR SUBSTRING(r, i - 1, 1) IN (' ', '-', '/', '(') THEN
      SET r = INSERT(r, i, 1, UPPER(SUBSTRING(r, i, 1)));
    END IF;
    SET i = i + 1;
  END WHILE;
  RETURN r;
END
