-- Kinds of orders for the material consumption report (guides with attr 'UT') → code, description.
-- The form turns the checked codes into the order kind letters (uz.uzpoz): 0 P, 1 S, 2 U, 3 R, 4 I,
-- 5 N, 6 G, 7 B, 8 F, 9 W, 10 C, 11 T, 12 M, 13 A, 14 K, 15 L.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_guides_material_consumption //
CREATE PROCEDURE prc_get_guides_material_consumption()
BEGIN
  SELECT code, description FROM guides WHERE attr = 'UT' ORDER BY code;
END //
DELIMITER ;

INSERT IGNORE INTO guides (attr, code, description) VALUES
  ('UT', 0, 'P – pasiūlymai'), ('UT', 1, 'S – sandėlio užsakymai'), ('UT', 2, 'U – klientų užsakymai'),
  ('UT', 3, 'R – darbai (projektai)'), ('UT', 4, 'I – vidiniai užsakymai'), ('UT', 5, 'N – nuomos užsakymai'),
  ('UT', 6, 'G – garantiniai užsakymai'), ('UT', 7, 'B – bandomieji užsakymai'), ('UT', 8, 'F – filialų užsakymai'),
  ('UT', 9, 'W – internetiniai užsakymai'), ('UT', 10, 'C – komplektavimo užsakymai'), ('UT', 11, 'T – užsakymai tiekėjams'),
  ('UT', 12, 'M – montavimo užsakymai'), ('UT', 13, 'A – aptarnavimo užsakymai'), ('UT', 14, 'K – konsignacijos užsakymai'),
  ('UT', 15, 'L – kiti užsakymai');
