-- English word book kyyy2: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE kyyy2 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO kyyy2 VALUES (1,'look after','[lʊk ˈɑːftə]','b樟狗');
INSERT INTO kyyy2 VALUES (2,'give up','[ɡɪv ʌp]','b繁奇');
INSERT INTO kyyy2 VALUES (3,'take part in','[teɪk pɑːt ɪn]','b埠伎');
INSERT INTO kyyy2 VALUES (4,'in spite of','[ɪn spaɪt əv]','MP緧谷');
