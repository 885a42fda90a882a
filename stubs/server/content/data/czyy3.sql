-- English word book czyy3: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE czyy3 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO czyy3 VALUES (1,'sight','[saɪt]','Z士翏');
INSERT INTO czyy3 VALUES (2,'tight','[taɪt]','MPV洁蛋');
INSERT INTO czyy3 VALUES (3,'wake','[weɪk]','b薪罓');
INSERT INTO czyy3 VALUES (4,'hundred','[ˈhʌndrəd]','ZaY芭');
