-- English word book gzyy6: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gzyy6 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gzyy6 VALUES (1,'construct','[kənˈstrʌkt]','b綌载');
INSERT INTO gzyy6 VALUES (2,'education','[ˌedʒuˈkeɪʃn]','Z礁娱');
INSERT INTO gzyy6 VALUES (3,'portable','[ˈpɔːtəbl]','MPV毕袥蛋');
INSERT INTO gzyy6 VALUES (4,'rarely','[ˈreəli]','MP喝膳');
