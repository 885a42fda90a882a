-- English word book gzyy5: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gzyy5 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gzyy5 VALUES (1,'prospect','[ˈprɒspekt]','Z菧緶');
INSERT INTO gzyy5 VALUES (2,'visible','[ˈvɪzəbl]','MPV康肩蛋');
INSERT INTO gzyy5 VALUES (3,'billion','[ˈbɪljən]','ZaY蕷移');
INSERT INTO gzyy5 VALUES (4,'dislike','[dɪsˈlaɪk]','b钵蠟虎');
