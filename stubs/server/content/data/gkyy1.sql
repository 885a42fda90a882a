-- English word book gkyy1: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gkyy1 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gkyy1 VALUES (1,'achievement','[əˈtʃiːvmənt]','Z车竟');
INSERT INTO gkyy1 VALUES (2,'independent','[ˌɪndɪˈpendənt]','MPV冬翈蛋');
INSERT INTO gkyy1 VALUES (3,'recommend','[ˌrekəˈmend]','b筒尖');
INSERT INTO gkyy1 VALUES (4,'approximately','[əˈprɒksɪmətli]','MP催渊');
