-- English word book gzyy4: CM word, YB phonetic, CY meaning stored as funStringJm(1, plain)
CREATE TABLE gzyy4 (ID INTEGER PRIMARY KEY, CM TEXT, YB TEXT, CY TEXT);
INSERT INTO gzyy4 VALUES (1,'produce','[prəˈdjuːs]','b涉叉');
INSERT INTO gzyy4 VALUES (2,'structure','[ˈstrʌktʃə]','Z酵攻');
INSERT INTO gzyy4 VALUES (3,'movement','[ˈmuːvmənt]','Z苑稕');
INSERT INTO gzyy4 VALUES (4,'hardly','[ˈhɑːdli]','MP激横钵');
