-- English word book czyy5: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE czyy5 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO czyy5 VALUES (1,'return','[rɪˈtɜːn]','b贰荒');
INSERT INTO czyy5 VALUES (2,'darkness','[ˈdɑːknəs]','Z浩啊');
INSERT INTO czyy5 VALUES (3,'helpful','[ˈhelpfl]','MPV蛹佰宙蛋');
INSERT INTO czyy5 VALUES (4,'thousand','[ˈθaʊznd]','ZaY菗');
