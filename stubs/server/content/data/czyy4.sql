-- English word book czyy4: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE czyy4 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO czyy4 VALUES (1,'might','[maɪt]','Z翏莲');
INSERT INTO czyy4 VALUES (2,'rake','[reɪk]','Z熬卓');
INSERT INTO czyy4 VALUES (3,'export','[ɪkˈspɔːt]','b斥科');
INSERT INTO czyy4 VALUES (4,'useful','[ˈjuːsfl]','MPV蛹盈蛋');
