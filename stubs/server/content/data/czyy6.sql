-- English word book czyy6: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE czyy6 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO czyy6 VALUES (1,'unkind','[ʌnˈkaɪnd]','MPV钵汗刹蛋');
INSERT INTO czyy6 VALUES (2,'import','[ɪmˈpɔːt]','b戒科');
INSERT INTO czyy6 VALUES (3,'painter','[ˈpeɪntə]','Z粰季');
INSERT INTO czyy6 VALUES (4,'often','[ˈɒfn]','MP緳硰');
