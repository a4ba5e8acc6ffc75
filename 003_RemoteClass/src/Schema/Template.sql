-- Template.mdb and Template(yyyy).mdb, the company database each company's Comp<N>.mdb is copied from: the tables
-- and the columns the code names. The user's data, the taxonomy trees (MasterTree*, Presentation …) and the other
-- reference rows are not in the source, so the tables start empty but for the few rows the code looks up by a
-- fixed value. A table the code reads only with SELECT * has just an Id here. AdvanceSetting and TableRefresh are
-- left to the code, which makes them when they are missing.
CREATE TABLE CompanyMas (Id LONG, Flag_C1 TEXT(255), Flag_C2 TEXT(255), Backup_Message DECIMAL(1,0), Save_Location DECIMAL(1,0), Backup_Location MEMO);
CREATE TABLE DirectorMas (Id LONG, FName TEXT(255), MName TEXT(255), LName TEXT(255), Flag4 LONG);
CREATE TABLE DesignationMas (Id LONG, DesignationCode LONG, Designation TEXT(255));
CREATE TABLE StateMas (Id LONG, State TEXT(255));
CREATE TABLE Users (Id LONG);
CREATE TABLE UnitMaster (Id LONG, DelFlag TEXT(10));
CREATE TABLE PeriodMaster (Id LONG, DelFlag LONG);
CREATE TABLE TagData (id AUTOINCREMENT, elementname MEMO, ParentElementName TEXT(255), amount MEMO, YYear LONG, TbName MEMO, TbRoleName MEMO, LineItemName MEMO, IsTotal DECIMAL(2,0), HybridId DECIMAL(2,0) DEFAULT 0);
CREATE TABLE TypedData (Id AUTOINCREMENT, ParentElementName TEXT(255), RoleName TEXT(255), TbRoleName MEMO, YYear LONG);
CREATE TABLE FootNotes (Id AUTOINCREMENT, ElementName MEMO, YYear LONG, DelFlag LONG);
CREATE TABLE NewNotesTagging (Id AUTOINCREMENT, ElementName TEXT(255), Data MEMO, TbName MEMO, YYear LONG);
CREATE TABLE TrialElement (Id AUTOINCREMENT, AccountName TEXT(255), Flag_T2 TEXT(255), Yyear LONG);
CREATE TABLE AutoFill (Id LONG, AfterCol2 DECIMAL(2,0));
CREATE TABLE DefinitionMasterNew (id LONG);
CREATE TABLE DesignTable (Id LONG, Flag_N2 LONG);
CREATE TABLE Detailsofsharecapital (Id LONG, AuthorisedNumOfShare DOUBLE, IssuedNumOfShare DOUBLE, SubscribedNumOfShare DOUBLE, SubscribedNumOfSharepaidup DOUBLE, SubscribedNumOfShareNotpaidup DOUBLE, PaidupNumOfShare DOUBLE, ShareReserved DOUBLE, SubscribedNominalValueOfPerSharepaidup DECIMAL(18,2), SubscribedNominalValueOfPerShareNotpaidup DECIMAL(18,2), SubscribedTotalValuepaidup DECIMAL(18,2), SubscribedTotalValueNotpaidup DECIMAL(18,2), CallsUnpaidbyofficer DECIMAL(18,2), OrignalPaidupValue DECIMAL(18,2), AggrNumOfFullyPaidUpwithoutPay DECIMAL(18,2), AggrNumOfFullyPaidUpForBonusShares DECIMAL(18,2), AggrNumOfSharesBoughtBack DECIMAL(18,2), AmountOfShareREserved DECIMAL(18,2), MemberType DECIMAL(18,2), DescriptionOfShares MEMO, RightsPrefrenceAndRestrictions MEMO, DetailsOfPrefrenceShareduetoredemption MEMO, TermsOfSecurities MEMO);
CREATE TABLE FixedAssets (Id LONG, Flag1 DOUBLE, Flag2 DOUBLE, Flag3 TEXT(255), Flag4 DOUBLE, Flag7 MEMO);
CREATE TABLE TangibleAssets (Id LONG, ParticularName TEXT(255), Particulars TEXT(255), ParticularId TEXT(50), Rate DOUBLE, Flag3 TEXT(255), Flag7 MEMO);
CREATE TABLE InTangibleAssets (Id LONG, ParticularName TEXT(255), Particulars TEXT(255), ParticularId TEXT(50), Rate DOUBLE, Flag3 TEXT(255), Flag7 MEMO);
CREATE TABLE TangibleAssets1 (Id LONG, ParticularName TEXT(255), Particulars TEXT(255), ParticularId TEXT(50), Rate DOUBLE);
CREATE TABLE InTangibleAssets1 (Id LONG, ParticularName TEXT(255), Particulars TEXT(255), ParticularId TEXT(50), Rate DOUBLE, AddIntDevlopment DECIMAL(18,2), DAssetsRetired DECIMAL(18,2), GAssetsRetired DECIMAL(18,2));
CREATE TABLE ParticularsNew (Code LONG, ParentId LONG, ActualName TEXT(255), Flag3 TEXT(255));
CREATE TABLE Reconcilation (Id LONG, IncNumEmployee DOUBLE, IncValEmployee DOUBLE, IncNumOthAllotment DOUBLE, IncValOthAllotment DOUBLE, IncNumOthPlacement DOUBLE, IncValOthPlacement DOUBLE);
CREATE TABLE ShareHolding (Id LONG);
CREATE TABLE ApplicationMoney (Id LONG);
CREATE TABLE FlagData (Id LONG);
CREATE TABLE NarrationMaster (Id LONG);
CREATE TABLE FooterMaster (Id LONG, FooterMessage MEMO, DelFlag LONG);
CREATE TABLE PendingIssues (Id LONG, Issue MEMO, status LONG);
CREATE TABLE LinkSchedule (Id LONG, DelFlag LONG);
CREATE TABLE Vouchers (Id LONG, DelFlag LONG);
CREATE TABLE VoucherDetail (Id LONG, DelFlag LONG);
CREATE TABLE GroupMaster (Id LONG, DelFlag LONG);
CREATE TABLE TypeMaster (Id LONG, TypeName TEXT(255), DelFlag LONG);
CREATE TABLE TaxMaster (Id LONG);
CREATE TABLE TaxElements (Id LONG);
CREATE TABLE TaxElements1 (Id LONG);
CREATE TABLE AssetsData (Id LONG);
CREATE TABLE LiabilitiesData (Id LONG);
CREATE TABLE RevenueData (Id LONG);
CREATE TABLE ExpenseData (Id LONG);
CREATE TABLE EmailMaster (Id LONG, CName TEXT(255), Email TEXT(255), IsValid LONG, DelFlag LONG);
CREATE TABLE EmailMapping (Id LONG, EmailId LONG);
CREATE TABLE MobileMaster (Id LONG, CName TEXT(255), Mobile TEXT(50), IsValid LONG, DelFlag LONG);
CREATE TABLE MobileMapping (Id LONG, MobileId LONG);
CREATE TABLE MasterTree (Id LONG, PatentID LONG, Name TEXT(255), TagOrder LONG, TagWeitht TEXT(10), Extra3 TEXT(255), DataType TEXT(255), PeriodType TEXT(50), Balance TEXT(50), ActualName MEMO, ItemType TEXT(50), Mandatory TEXT(10), NameSpace TEXT(50));
CREATE TABLE MasterTreeCalNew (Id LONG, PatentID LONG, Name TEXT(255), TagOrder LONG, TagWeitht TEXT(10), Extra3 TEXT(255), DataType TEXT(255), PeriodType TEXT(50), Balance TEXT(50), ActualName MEMO, ItemType TEXT(50), Mandatory TEXT(10), NameSpace TEXT(50));
CREATE TABLE MasterTreeTemplate (Id LONG, PatentID LONG, Name TEXT(255), TagOrder LONG, TagWeitht TEXT(10), Extra3 TEXT(255), DataType TEXT(255), PeriodType TEXT(50), Balance TEXT(50), ActualName MEMO, ItemType TEXT(50), Mandatory TEXT(10), NameSpace TEXT(50));
CREATE TABLE CalculationTree (Id LONG, Name TEXT(255), Extra3 TEXT(255));
CREATE TABLE PresentationNew (id LONG, DisplayName TEXT(255), LabelName TEXT(255), ItemType TEXT(255));
CREATE TABLE Presentation (Id LONG, Pid LONG, oid LONG, DisplayName TEXT(255), LabelName TEXT(255), LabelName1 TEXT(255), Rolename MEMO, DataType TEXT(255), ItemType TEXT(255), IsAbstract TEXT(50), TableName MEMO, LineItem MEMO, Member MEMO, FullPath MEMO, Flag_N2 LONG, Flag_N3 LONG);
CREATE TABLE Calculation (id LONG, parent_id LONG, Element TEXT(255), Path MEMO, Rank DOUBLE);
CREATE TABLE CustomCal (Id LONG, FullPath MEMO);
CREATE TABLE LabelMaster (Id LONG);
CREATE TABLE LinkTable (Id LONG, DelFlag LONG);
CREATE TABLE NoteAllTags (Id LONG);
CREATE TABLE Schedules (Id LONG, DataSchedule MEMO, HasSchedule MEMO, IsSchedule MEMO, Flag_S1 TEXT(255));
-- Rows the code looks up by a fixed value (RemoteServer.7.vb, RemoteServer.9.vb).
INSERT INTO DesignationMas (DesignationCode, Designation) VALUES (15, 'Director appointed in casual vacancy');
INSERT INTO ParticularsNew (Code) VALUES (140);
INSERT INTO Presentation (Id, Flag_N2) VALUES (925, 3);
INSERT INTO Presentation (Id, Flag_N3) VALUES (826, 2);
