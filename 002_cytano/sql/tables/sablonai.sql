-- Document templates (Word files kept on the FTP server under <ximgdir>/charak_iv/k/):
-- fnc_get_template_file(uzid) picks the file for the order's kind uzpoz (NULL = any kind).
CREATE TABLE IF NOT EXISTS sablonai (
  sab_id INT AUTO_INCREMENT PRIMARY KEY,
  uzpoz CHAR(1) NULL,
  pavad VARCHAR(200) NOT NULL DEFAULT '',
  failas VARCHAR(255) NOT NULL
) DEFAULT CHARSET=utf8mb4;
