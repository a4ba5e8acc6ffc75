-- WCORG.mdb, the server's master database: the companies (Organisation) and the licence facts (RegistrationInfo).
-- Jet SQL, run statement by statement (";" ends one) through OleDbCommand. Organisation starts empty.
CREATE TABLE Organisation (ID AUTOINCREMENT, CompanyID LONG, CompanyName TEXT(255), Del_Flag LONG);
CREATE TABLE RegistrationInfo ([ID] AUTOINCREMENT, [RegDate] DECIMAL(18), [tmr] DECIMAL(18), [RegKey] TEXT(255), [Cdkey] TEXT(255), [ActKey] TEXT(255), [FlagN1] DECIMAL(18), [FlagN2] DECIMAL(18), [FlagC1] TEXT(255), [FlagC2] TEXT(255));
