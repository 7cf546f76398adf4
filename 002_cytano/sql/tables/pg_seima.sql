-- Catalogue groups, a tree: parent_id is the parent group (NULL at the top; the root has kodas
-- 'root'). kodas 'OVES' marks the group whose child groups are the production operations
-- (operation workflow: frmProdOperOrders and an_darb.chid). A product's group is goods_v.pgs_id.
CREATE TABLE IF NOT EXISTS pg_seima (
  pgs_id INT AUTO_INCREMENT PRIMARY KEY,
  parent_id INT NULL,
  kodas VARCHAR(50) NOT NULL DEFAULT '',
  pavad VARCHAR(255) NOT NULL DEFAULT '',
  eil_nr INT NOT NULL DEFAULT 0,
  del_date DATETIME NULL,
  KEY (parent_id),
  KEY (kodas)
) DEFAULT CHARSET=utf8mb4;
