-- The installation's own row: company is the customer-company key the program keeps its registry
-- settings under; xftpserv / ximgdir / xftpserv_par ("user;password") are the FTP server, its
-- remote folder and login used for documents and templates. The code reads the first row.
CREATE TABLE IF NOT EXISTS catalogue_login (
  id INT AUTO_INCREMENT PRIMARY KEY,
  company VARCHAR(100) NOT NULL DEFAULT '',
  xftpserv VARCHAR(255) NULL,
  ximgdir VARCHAR(255) NULL,
  xftpserv_par VARCHAR(255) NULL
) DEFAULT CHARSET=utf8mb4;
