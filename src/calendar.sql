CREATE TABLE tblVersion (id INTEGER PRIMARY KEY, version TEXT);
CREATE TABLE tblZikl (intUserID TEXT, dtZikl DATETIME);
CREATE TABLE tblComment (intUserID TEXT, dtDayDate DATETIME, txtComment TEXT);
CREATE TABLE tbluserprofile (intUserID TEXT PRIMARY KEY, intZikl INTEGER DEFAULT 0,
 blnBloodDays BIT DEFAULT 1, blnFirstDay BIT DEFAULT 1, blnNextDay BIT DEFAULT 1, blnFreeSex BIT DEFAULT 1,
 blnBaby BIT DEFAULT 1, blnOvulazia BIT DEFAULT 1, blnGirl BIT DEFAULT 1, blnBoy BIT DEFAULT 1,
 blnBadDays BIT DEFAULT 1, blnComment BIT DEFAULT 1,
 intWindowHeight INTEGER DEFAULT 0, intWindowWidth INTEGER DEFAULT 0, intWindowLeft INTEGER DEFAULT 0, intWindowTop INTEGER DEFAULT 0,
 blnUserInfo BIT DEFAULT 1, blnStat BIT DEFAULT 1, blnCalendar BIT DEFAULT 1, blnPeriod BIT DEFAULT 1, blnImages BIT DEFAULT 1);
