-- Countries; unions = 'eu' for European Union members.
CREATE TABLE IF NOT EXISTS salis (
  sal_kodas VARCHAR(5) NOT NULL PRIMARY KEY,
  sal_pavad VARCHAR(100) NOT NULL DEFAULT '',
  unions VARCHAR(20) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
-- The European Union member states (the Intrastat forms list and check these by default).
INSERT IGNORE INTO salis (sal_kodas, sal_pavad, unions) VALUES
  ('AT', 'Austrija', 'eu'), ('BE', 'Belgija', 'eu'), ('BG', 'Bulgarija', 'eu'), ('CY', 'Kipras', 'eu'),
  ('CZ', 'Čekija', 'eu'), ('DE', 'Vokietija', 'eu'), ('DK', 'Danija', 'eu'), ('EE', 'Estija', 'eu'),
  ('ES', 'Ispanija', 'eu'), ('FI', 'Suomija', 'eu'), ('FR', 'Prancūzija', 'eu'), ('GR', 'Graikija', 'eu'),
  ('HR', 'Kroatija', 'eu'), ('HU', 'Vengrija', 'eu'), ('IE', 'Airija', 'eu'), ('IT', 'Italija', 'eu'),
  ('LT', 'Lietuva', 'eu'), ('LU', 'Liuksemburgas', 'eu'), ('LV', 'Latvija', 'eu'), ('MT', 'Malta', 'eu'),
  ('NL', 'Nyderlandai', 'eu'), ('PL', 'Lenkija', 'eu'), ('PT', 'Portugalija', 'eu'), ('RO', 'Rumunija', 'eu'),
  ('SE', 'Švedija', 'eu'), ('SI', 'Slovėnija', 'eu'), ('SK', 'Slovakija', 'eu');
