-- English word book xxyy6: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE xxyy6 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO xxyy6 VALUES (1,'cake','[keɪk]','Z禍肝');
INSERT INTO xxyy6 VALUES (2,'lake','[leɪk]','Z宏');
INSERT INTO xxyy6 VALUES (3,'make','[meɪk]','b植足');
INSERT INTO xxyy6 VALUES (4,'take','[teɪk]','b寞');
