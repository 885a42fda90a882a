-- English word book gzyy1: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gzyy1 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gzyy1 VALUES (1,'inspect','[ɪnˈspekt]','b钾舱');
INSERT INTO gzyy1 VALUES (2,'respect','[rɪˈspekt]','b总緺');
INSERT INTO gzyy1 VALUES (3,'million','[ˈmɪljən]','ZaY芭娃');
INSERT INTO gzyy1 VALUES (4,'nearly','[ˈnɪəli]','MP激横');
