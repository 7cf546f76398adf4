-- Kinds of bookkeeping operations (sale, purchase, payment…).
CREATE TABLE IF NOT EXISTS bu_operacijos (
  oper_kodas VARCHAR(20) NOT NULL PRIMARY KEY,
  pavad VARCHAR(255) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
