-- English word book xxyy5: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE xxyy5 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO xxyy5 VALUES (1,'light','[laɪt]','Z刮');
INSERT INTO xxyy5 VALUES (2,'night','[naɪt]','Z谣唾');
INSERT INTO xxyy5 VALUES (3,'right','[raɪt]','MPV臻龋蛋');
INSERT INTO xxyy5 VALUES (4,'fight','[faɪt]','b崔既');
