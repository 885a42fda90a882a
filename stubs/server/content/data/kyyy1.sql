-- English word book kyyy1: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE kyyy1 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO kyyy1 VALUES (1,'comprehensive','[ˌkɒmprɪˈhensɪv]','MPV浊夯蛋');
INSERT INTO kyyy1 VALUES (2,'hypothesis','[haɪˈpɒθəsɪs]','Z寂稍');
INSERT INTO kyyy1 VALUES (3,'deteriorate','[dɪˈtɪəriəreɪt]','b遁粵');
INSERT INTO kyyy1 VALUES (4,'predominantly','[prɪˈdɒmɪnəntli]','MP帚覗的');
