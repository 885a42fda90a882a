-- English word book xxyy3: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE xxyy3 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO xxyy3 VALUES (1,'apple','[ˈæpl]','Z僻圭');
INSERT INTO xxyy3 VALUES (2,'water','[ˈwɔːtə]','Z藲');
INSERT INTO xxyy3 VALUES (3,'happy','[ˈhæpi]','MPV控缆蛋');
INSERT INTO xxyy3 VALUES (4,'jump','[dʒʌmp]','b啼');
INSERT INTO xxyy3 VALUES (5,'seven','[ˈsevn]','ZaY扑');
