-- Default*.mdb, the taxonomy databases the server reads (Default.mdb, Default(yyyy).mdb, Default(yyyy)New.mdb,
-- Default(2017)Indas.mdb, Default(2017)NewCi.mdb …): the tables and the columns the code names. Their contents, the
-- taxonomy itself, are not in the source, so the tables start empty. A table the code reads only with SELECT * has
-- just an Id here.
CREATE TABLE PresentationOld (Id LONG, Pid LONG, DisplayName TEXT(255), LabelName TEXT(255), Rolename MEMO, DataType TEXT(255), ItemType TEXT(255), IsAbstract TEXT(50), TableName MEMO, FullPath MEMO, OrderNo DOUBLE, Category TEXT(255), Flag_N1 LONG, Flag_N2 LONG, Flag_S2 TEXT(255));
CREATE TABLE Presentation (Id LONG, Pid LONG, oid LONG, DisplayName TEXT(255), LabelName TEXT(255), LabelName1 TEXT(255), Rolename MEMO, DataType TEXT(255), ItemType TEXT(255), IsAbstract TEXT(50), TableName MEMO, LineItem MEMO, Member MEMO, FullPath MEMO, Flag_N2 LONG, Flag_N3 LONG);
CREATE TABLE Calculation (id LONG, parent_id LONG, Element TEXT(255), Path MEMO, Rank DOUBLE);
CREATE TABLE CustomCal (Id LONG, FullPath MEMO);
CREATE TABLE CustomCal2 (Id LONG);
CREATE TABLE LabelMaster (Id LONG);
CREATE TABLE LinkTable (Id LONG, DelFlag LONG);
CREATE TABLE LinkWhetherTable (Id LONG, Flag1 LONG);
CREATE TABLE VTags (Id LONG);
CREATE TABLE AutoTag (Id LONG);
CREATE TABLE NoteAllTags (Id LONG);
CREATE TABLE NotAllTag (Id LONG);
CREATE TABLE Mandatory (Id LONG);
CREATE TABLE Schedules (Id LONG, DataSchedule MEMO, HasSchedule MEMO, IsSchedule MEMO, Flag_S1 TEXT(255));
CREATE TABLE SchedulesIndas (Id LONG, DataSchedule MEMO, HasSchedule MEMO, IsSchedule MEMO, Flag_S1 TEXT(255));
CREATE TABLE WhetherTags (Id LONG, SElementName TEXT(255));
CREATE TABLE ValidationTable (Id LONG, Flag1 LONG);
CREATE TABLE Nature (Id LONG);
CREATE TABLE [Enum] (Id LONG);
CREATE TABLE VideoList (Id LONG, Topics TEXT(255), Summary MEMO, Eng_Link MEMO, Hindi_link MEMO);
CREATE TABLE ModuleMaster (Id LONG, ModuleName TEXT(255));
CREATE TABLE PendingMaster (Id LONG, ModuleId LONG);
