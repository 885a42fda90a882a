-- English word book czyy1: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE czyy1 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO czyy1 VALUES (1,'unhappy','[ʌnˈhæpi]','MPV钵控缆蛋');
INSERT INTO czyy1 VALUES (2,'redo','[riːˈduː]','b帜租');
INSERT INTO czyy1 VALUES (3,'report','[rɪˈpɔːt]','Z睌敢');
INSERT INTO czyy1 VALUES (4,'twenty','[ˈtwenti]','ZaY蛾蕷');
