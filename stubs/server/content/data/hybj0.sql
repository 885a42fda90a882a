create table hybj0 (ID integer, WZ text, SY text, BJ text, QJ text);
