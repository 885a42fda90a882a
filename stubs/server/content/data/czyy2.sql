-- English word book czyy2: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE czyy2 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO czyy2 VALUES (1,'careful','[ˈkeəfl]','MPV袓邪蛋');
INSERT INTO czyy2 VALUES (2,'teacher','[ˈtiːtʃə]','Z礁蕭');
INSERT INTO czyy2 VALUES (3,'quickly','[ˈkwɪkli]','MP控伺的');
INSERT INTO czyy2 VALUES (4,'bake','[beɪk]','b阂开');
