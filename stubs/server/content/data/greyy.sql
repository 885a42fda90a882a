-- English word book greyy: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE greyy (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO greyy VALUES (1,'ubiquitous','[juːˈbɪkwɪtəs]','MPV问磼钵云蛋');
INSERT INTO greyy VALUES (2,'obfuscate','[ˈɒbfʌskeɪt]','b圣膹洪');
INSERT INTO greyy VALUES (3,'ephemeral','[ɪˈfemərəl]','MPV陡陨蛋');
INSERT INTO greyy VALUES (4,'laconic','[ləˈkɒnɪk]','MPV嫁教蛋');
