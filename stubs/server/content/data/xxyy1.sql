-- English word book xxyy1: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE xxyy1 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO xxyy1 VALUES (1,'cat','[kæt]','Z脭');
INSERT INTO xxyy1 VALUES (2,'bat','[bæt]','Z蝈蜍');
INSERT INTO xxyy1 VALUES (3,'hat','[hæt]','Z脻卓');
INSERT INTO xxyy1 VALUES (4,'rat','[ræt]','Z阑蔬');
INSERT INTO xxyy1 VALUES (5,'mat','[mæt]','Z狄卓');
INSERT INTO xxyy1 VALUES (6,'can','[kæn]','Z故停');
INSERT INTO xxyy1 VALUES (7,'cap','[kæp]','Z毕脻');
INSERT INTO xxyy1 VALUES (8,'car','[kɑː]','Z歧场');
INSERT INTO xxyy1 VALUES (9,'cup','[kʌp]','Z睓卓');
INSERT INTO xxyy1 VALUES (10,'dog','[dɒɡ]','Z梗');
INSERT INTO xxyy1 VALUES (11,'pig','[pɪɡ]','Z仲');
INSERT INTO xxyy1 VALUES (12,'cow','[kaʊ]','Z母艔');
INSERT INTO xxyy1 VALUES (13,'hen','[hen]','Z膜紥');
INSERT INTO xxyy1 VALUES (14,'egg','[eɡ]','Z紥禍');
INSERT INTO xxyy1 VALUES (15,'pen','[pen]','Z嘎倍');
INSERT INTO xxyy1 VALUES (16,'box','[bɒks]','Z杭卓');
INSERT INTO xxyy1 VALUES (17,'bus','[bʌs]','Z箺篂歧场');
INSERT INTO xxyy1 VALUES (18,'fox','[fɒks]','Z鸿乐');
INSERT INTO xxyy1 VALUES (19,'bag','[bæɡ]','Z收拌');
INSERT INTO xxyy1 VALUES (20,'sun','[sʌn]','Z虠燕');
INSERT INTO xxyy1 VALUES (21,'cut','[kʌt]','b羌');
