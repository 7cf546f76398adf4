-- Extra data of an order / document (uz.uzid): papild_darid, the ';'-separated employees
-- (dar.darid) assigned to it, e.g. "12;7;".
CREATE TABLE IF NOT EXISTS uz_add (
  uzid INT NOT NULL PRIMARY KEY,
  papild_darid VARCHAR(255) NULL
) DEFAULT CHARSET=utf8mb4;
