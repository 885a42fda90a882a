-- English word book xxyy2: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE xxyy2 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO xxyy2 VALUES (1,'book','[bʊk]','Z收');
INSERT INTO xxyy2 VALUES (2,'fish','[fɪʃ]','Z酉');
INSERT INTO xxyy2 VALUES (3,'bird','[bɜːd]','Z妮');
INSERT INTO xxyy2 VALUES (4,'milk','[mɪlk]','Z艔母');
INSERT INTO xxyy2 VALUES (5,'desk','[desk]','Z收赚');
INSERT INTO xxyy2 VALUES (6,'sat','[sæt]','b卒');
