-- English word book gzyy3: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gzyy3 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gzyy3 VALUES (1,'predict','[prɪˈdɪkt]','b詯牙');
INSERT INTO gzyy3 VALUES (2,'dictate','[dɪkˈteɪt]','b科殊');
INSERT INTO gzyy3 VALUES (3,'reform','[rɪˈfɔːm]','b赴港');
INSERT INTO gzyy3 VALUES (4,'careless','[ˈkeələs]','MPV绰邪蛋');
