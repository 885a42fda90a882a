-- English word book xxyy4: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE xxyy4 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO xxyy4 VALUES (1,'kind','[kaɪnd]','MPV汗刹蛋');
INSERT INTO xxyy4 VALUES (2,'play','[pleɪ]','b鸵');
INSERT INTO xxyy4 VALUES (3,'tree','[triː]','Z抒');
INSERT INTO xxyy4 VALUES (4,'three','[θriː]','ZaY乳');
INSERT INTO xxyy4 VALUES (5,'slowly','[ˈsləʊli]','MP麻麻的');
