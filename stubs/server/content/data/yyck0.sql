-- English word book yyck0: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE yyck0 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO yyck0 VALUES (1,'cat','[kæt]','Z脭');
INSERT INTO yyck0 VALUES (2,'bat','[bæt]','Z蝈蜍');
INSERT INTO yyck0 VALUES (3,'hat','[hæt]','Z脻卓');
INSERT INTO yyck0 VALUES (4,'rat','[ræt]','Z阑蔬');
INSERT INTO yyck0 VALUES (5,'mat','[mæt]','Z狄卓');
INSERT INTO yyck0 VALUES (6,'can','[kæn]','Z故停');
INSERT INTO yyck0 VALUES (7,'cap','[kæp]','Z毕脻');
INSERT INTO yyck0 VALUES (8,'car','[kɑː]','Z歧场');
INSERT INTO yyck0 VALUES (9,'cup','[kʌp]','Z睓卓');
INSERT INTO yyck0 VALUES (10,'dog','[dɒɡ]','Z梗');
INSERT INTO yyck0 VALUES (11,'pig','[pɪɡ]','Z仲');
INSERT INTO yyck0 VALUES (12,'cow','[kaʊ]','Z母艔');
INSERT INTO yyck0 VALUES (13,'hen','[hen]','Z膜紥');
INSERT INTO yyck0 VALUES (14,'egg','[eɡ]','Z紥禍');
INSERT INTO yyck0 VALUES (15,'pen','[pen]','Z嘎倍');
INSERT INTO yyck0 VALUES (16,'box','[bɒks]','Z杭卓');
INSERT INTO yyck0 VALUES (17,'bus','[bʌs]','Z箺篂歧场');
INSERT INTO yyck0 VALUES (18,'fox','[fɒks]','Z鸿乐');
INSERT INTO yyck0 VALUES (19,'bag','[bæɡ]','Z收拌');
INSERT INTO yyck0 VALUES (20,'sun','[sʌn]','Z虠燕');
INSERT INTO yyck0 VALUES (21,'cut','[kʌt]','b羌');
INSERT INTO yyck0 VALUES (22,'book','[bʊk]','Z收');
INSERT INTO yyck0 VALUES (23,'fish','[fɪʃ]','Z酉');
INSERT INTO yyck0 VALUES (24,'bird','[bɜːd]','Z妮');
INSERT INTO yyck0 VALUES (25,'milk','[mɪlk]','Z艔母');
INSERT INTO yyck0 VALUES (26,'desk','[desk]','Z收赚');
INSERT INTO yyck0 VALUES (27,'sat','[sæt]','b卒');
INSERT INTO yyck0 VALUES (28,'apple','[ˈæpl]','Z僻圭');
INSERT INTO yyck0 VALUES (29,'water','[ˈwɔːtə]','Z藲');
INSERT INTO yyck0 VALUES (30,'happy','[ˈhæpi]','MPV控缆蛋');
INSERT INTO yyck0 VALUES (31,'jump','[dʒʌmp]','b啼');
INSERT INTO yyck0 VALUES (32,'seven','[ˈsevn]','ZaY扑');
INSERT INTO yyck0 VALUES (33,'kind','[kaɪnd]','MPV汗刹蛋');
INSERT INTO yyck0 VALUES (34,'play','[pleɪ]','b鸵');
INSERT INTO yyck0 VALUES (35,'tree','[triː]','Z抒');
INSERT INTO yyck0 VALUES (36,'three','[θriː]','ZaY乳');
INSERT INTO yyck0 VALUES (37,'slowly','[ˈsləʊli]','MP麻麻的');
INSERT INTO yyck0 VALUES (38,'light','[laɪt]','Z刮');
INSERT INTO yyck0 VALUES (39,'night','[naɪt]','Z谣唾');
INSERT INTO yyck0 VALUES (40,'right','[raɪt]','MPV臻龋蛋');
INSERT INTO yyck0 VALUES (41,'fight','[faɪt]','b崔既');
INSERT INTO yyck0 VALUES (42,'cake','[keɪk]','Z禍肝');
INSERT INTO yyck0 VALUES (43,'lake','[leɪk]','Z宏');
INSERT INTO yyck0 VALUES (44,'make','[meɪk]','b植足');
INSERT INTO yyck0 VALUES (45,'take','[teɪk]','b寞');
INSERT INTO yyck0 VALUES (46,'unhappy','[ʌnˈhæpi]','MPV钵控缆蛋');
INSERT INTO yyck0 VALUES (47,'redo','[riːˈduː]','b帜租');
INSERT INTO yyck0 VALUES (48,'report','[rɪˈpɔːt]','Z睌敢');
INSERT INTO yyck0 VALUES (49,'twenty','[ˈtwenti]','ZaY蛾蕷');
INSERT INTO yyck0 VALUES (50,'careful','[ˈkeəfl]','MPV袓邪蛋');
INSERT INTO yyck0 VALUES (51,'teacher','[ˈtiːtʃə]','Z礁蕭');
INSERT INTO yyck0 VALUES (52,'quickly','[ˈkwɪkli]','MP控伺的');
INSERT INTO yyck0 VALUES (53,'bake','[beɪk]','b阂开');
INSERT INTO yyck0 VALUES (54,'sight','[saɪt]','Z士翏');
INSERT INTO yyck0 VALUES (55,'tight','[taɪt]','MPV洁蛋');
INSERT INTO yyck0 VALUES (56,'wake','[weɪk]','b薪罓');
INSERT INTO yyck0 VALUES (57,'hundred','[ˈhʌndrəd]','ZaY芭');
INSERT INTO yyck0 VALUES (58,'might','[maɪt]','Z翏莲');
INSERT INTO yyck0 VALUES (59,'rake','[reɪk]','Z熬卓');
INSERT INTO yyck0 VALUES (60,'export','[ɪkˈspɔːt]','b斥科');
INSERT INTO yyck0 VALUES (61,'useful','[ˈjuːsfl]','MPV蛹盈蛋');
INSERT INTO yyck0 VALUES (62,'return','[rɪˈtɜːn]','b贰荒');
INSERT INTO yyck0 VALUES (63,'darkness','[ˈdɑːknəs]','Z浩啊');
INSERT INTO yyck0 VALUES (64,'helpful','[ˈhelpfl]','MPV蛹佰宙蛋');
INSERT INTO yyck0 VALUES (65,'thousand','[ˈθaʊznd]','ZaY菗');
INSERT INTO yyck0 VALUES (66,'unkind','[ʌnˈkaɪnd]','MPV钵汗刹蛋');
INSERT INTO yyck0 VALUES (67,'import','[ɪmˈpɔːt]','b戒科');
INSERT INTO yyck0 VALUES (68,'painter','[ˈpeɪntə]','Z粰季');
INSERT INTO yyck0 VALUES (69,'often','[ˈɒfn]','MP緳硰');
INSERT INTO yyck0 VALUES (70,'inspect','[ɪnˈspekt]','b钾舱');
INSERT INTO yyck0 VALUES (71,'respect','[rɪˈspekt]','b总緺');
INSERT INTO yyck0 VALUES (72,'million','[ˈmɪljən]','ZaY芭娃');
INSERT INTO yyck0 VALUES (73,'nearly','[ˈnɪəli]','MP激横');
INSERT INTO yyck0 VALUES (74,'transport','[ˈtrænspɔːt]','Z苑市');
INSERT INTO yyck0 VALUES (75,'inform','[ɪnˈfɔːm]','b蛿謻');
INSERT INTO yyck0 VALUES (76,'colorful','[ˈkʌləfl]','MPV短捕蛋');
INSERT INTO yyck0 VALUES (77,'visit','[ˈvɪzɪt]','b埠骨');
INSERT INTO yyck0 VALUES (78,'predict','[prɪˈdɪkt]','b詯牙');
INSERT INTO yyck0 VALUES (79,'dictate','[dɪkˈteɪt]','b科殊');
INSERT INTO yyck0 VALUES (80,'reform','[rɪˈfɔːm]','b赴港');
INSERT INTO yyck0 VALUES (81,'careless','[ˈkeələs]','MPV绰邪蛋');
INSERT INTO yyck0 VALUES (82,'produce','[prəˈdjuːs]','b涉叉');
INSERT INTO yyck0 VALUES (83,'structure','[ˈstrʌktʃə]','Z酵攻');
INSERT INTO yyck0 VALUES (84,'movement','[ˈmuːvmənt]','Z苑稕');
INSERT INTO yyck0 VALUES (85,'hardly','[ˈhɑːdli]','MP激横钵');
INSERT INTO yyck0 VALUES (86,'prospect','[ˈprɒspekt]','Z菧緶');
INSERT INTO yyck0 VALUES (87,'visible','[ˈvɪzəbl]','MPV康肩蛋');
INSERT INTO yyck0 VALUES (88,'billion','[ˈbɪljən]','ZaY蕷移');
INSERT INTO yyck0 VALUES (89,'dislike','[dɪsˈlaɪk]','b钵蠟虎');
INSERT INTO yyck0 VALUES (90,'construct','[kənˈstrʌkt]','b綌载');
INSERT INTO yyck0 VALUES (91,'education','[ˌedʒuˈkeɪʃn]','Z礁娱');
INSERT INTO yyck0 VALUES (92,'portable','[ˈpɔːtəbl]','MPV毕袥蛋');
INSERT INTO yyck0 VALUES (93,'rarely','[ˈreəli]','MP喝膳');
INSERT INTO yyck0 VALUES (94,'achievement','[əˈtʃiːvmənt]','Z车竟');
INSERT INTO yyck0 VALUES (95,'independent','[ˌɪndɪˈpendənt]','MPV冬翈蛋');
INSERT INTO yyck0 VALUES (96,'recommend','[ˌrekəˈmend]','b筒尖');
INSERT INTO yyck0 VALUES (97,'approximately','[əˈprɒksɪmətli]','MP催渊');
INSERT INTO yyck0 VALUES (98,'comprehensive','[ˌkɒmprɪˈhensɪv]','MPV浊夯蛋');
INSERT INTO yyck0 VALUES (99,'hypothesis','[haɪˈpɒθəsɪs]','Z寂稍');
INSERT INTO yyck0 VALUES (100,'deteriorate','[dɪˈtɪəriəreɪt]','b遁粵');
INSERT INTO yyck0 VALUES (101,'predominantly','[prɪˈdɒmɪnəntli]','MP帚覗的');
INSERT INTO yyck0 VALUES (102,'look after','[lʊk ˈɑːftə]','b樟狗');
INSERT INTO yyck0 VALUES (103,'give up','[ɡɪv ʌp]','b繁奇');
INSERT INTO yyck0 VALUES (104,'take part in','[teɪk pɑːt ɪn]','b埠伎');
INSERT INTO yyck0 VALUES (105,'in spite of','[ɪn spaɪt əv]','MP緧谷');
INSERT INTO yyck0 VALUES (106,'ubiquitous','[juːˈbɪkwɪtəs]','MPV问磼钵云蛋');
INSERT INTO yyck0 VALUES (107,'obfuscate','[ˈɒbfʌskeɪt]','b圣膹洪');
INSERT INTO yyck0 VALUES (108,'ephemeral','[ɪˈfemərəl]','MPV陡陨蛋');
INSERT INTO yyck0 VALUES (109,'laconic','[ləˈkɒnɪk]','MPV嫁教蛋');
