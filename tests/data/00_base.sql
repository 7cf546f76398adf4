-- The installation the tests run in: the company, its menus for the mission "cytano", the main
-- company, a division and the employee darid 1 who starts the program.
INSERT INTO catalogue_login (company, xftpserv, ximgdir, xftpserv_par) VALUES ('TESTCO', '127.0.0.1:2121', 'docs', 'cytano;cytano');
INSERT INTO catalogue_cytano (company_cd, mission, visible_menus, disabled_menus) VALUES
 ('TESTCO', 'cytano', 'tsmiAiTools,tsmiCrmClients,tsmiSupply,tsmiCommerce,tsmiWarehouse,tsmiProduction,tsmiProjects,tsmiRent,tsmiBookkeeping,tsmiTemplates,tsmiDocuments', '');
INSERT INTO imones (im_id, pnam_c, pimkod_c, padr_c, pvmkod_c, pagr) VALUES (1, 'UAB Testas', '300000001', 'Vilniaus g. 1, Vilnius', 'LT100000001', 1);
INSERT INTO sandeliai (paid, pavad, stipas, sakt, im_id) VALUES (1, 'Centrinis sandėlis', 1, 1, NULL);
INSERT INTO dar (darid, useris, d_var, d_pav, paid, sandeliai, adminas) VALUES (1, 'jonas', 'Jonas', 'Jonaitis', 1, '1', 1);
-- Mail goes to the local test server.
INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES
 ('tbEmailServer', '', '', '127.0.0.1'), ('tbEmailPort', '', '', '2525'), ('tbEmailFrom', '', '', 'cytano@example.lt'),
 ('tbEmailDisplayName', '', '', 'Cytano'), ('cbEmailUseSSLconnection', '', '', '0');
