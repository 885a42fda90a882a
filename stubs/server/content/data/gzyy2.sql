-- English word book gzyy2: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gzyy2 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gzyy2 VALUES (1,'transport','[ˈtrænspɔːt]','Z苑市');
INSERT INTO gzyy2 VALUES (2,'inform','[ɪnˈfɔːm]','b蛿謻');
INSERT INTO gzyy2 VALUES (3,'colorful','[ˈkʌləfl]','MPV短捕蛋');
INSERT INTO gzyy2 VALUES (4,'visit','[ˈvɪzɪt]','b埠骨');
