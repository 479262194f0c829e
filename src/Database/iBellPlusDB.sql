-- The program's database (SQLite dialect): made from this script when Database\iBellPlusDB.mdb is
-- opened for the first time while still empty. Yes/No columns are BOOLEAN and dates DATETIME, so
-- they read back as Boolean and Date. The saved queries the code runs as "EXECUTE spName" are kept
-- in SavedQueries; ?1, ?2 ... are the caller's parameters in the order it adds them.
-- spUpdateTemplateInfoInYearIndex is given the row's ID by the Year tab and the year by
-- InitialiseSpecificDay, so it matches either.

CREATE TABLE YearIndex (ID INTEGER PRIMARY KEY AUTOINCREMENT, Year_No INT UNIQUE, Defined_Terms TEXT,
    Templated_Terms TEXT, Template_Name TEXT, Template_Type INT, Update_Date DATETIME);
CREATE TABLE YearTerms (ID INTEGER PRIMARY KEY AUTOINCREMENT, Year_No INT, Term_No INT, Start_Date DATETIME,
    End_Date DATETIME, Update_Date DATETIME, Validity BOOLEAN);
CREATE TABLE SpecificDayOdd (Day_No INT PRIMARY KEY, Year_No INT, CommonYear_Date TEXT, LeapYear_Date TEXT,
    Bell_Pointer INT, Bell_Settings TEXT, Settings_Adopted BOOLEAN, Update_Date DATETIME);
CREATE TABLE SpecificDayEven (Day_No INT PRIMARY KEY, Year_No INT, CommonYear_Date TEXT, LeapYear_Date TEXT,
    Bell_Pointer INT, Bell_Settings TEXT, Settings_Adopted BOOLEAN, Update_Date DATETIME);
CREATE TABLE TemplateDay (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT, Bell_Settings TEXT, Update_Date DATETIME);
CREATE TABLE TemplateWeek (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT, Day_IDs TEXT, Update_Date DATETIME);
CREATE TABLE TemplateTerm (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT, Week_IDs TEXT, Update_Date DATETIME);
CREATE TABLE InSemesterHoliday (ID INTEGER PRIMARY KEY AUTOINCREMENT, Holiday_Name TEXT, Holiday_Date DATETIME,
    Holiday_Year INT, Update_Date DATETIME);
CREATE TABLE UserAccount (ID INTEGER PRIMARY KEY AUTOINCREMENT, User_Name TEXT, Pass_word TEXT, User_Type INT,
    Create_Date DATETIME, Update_Date DATETIME);
CREATE TABLE SchoolInfo (ID INTEGER PRIMARY KEY AUTOINCREMENT, School_Name TEXT, Office_Email TEXT, MOE_No INT,
    Create_Date DATETIME, Update_Date DATETIME);
CREATE TABLE SystemInfo (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bell_Device_Type INT, Alarm_Device_Type INT,
    Relay_Port TEXT, Verifying_User BOOLEAN, Set_Mobile_Alarm BOOLEAN, Default_Term_Year INT, Default_Term INT,
    Settings_Adopted BOOLEAN, Create_Date DATETIME, Update_Date DATETIME, I_Code TEXT, B_Code TEXT);
CREATE TABLE Alarm (ID INTEGER PRIMARY KEY AUTOINCREMENT, Alarm_Name TEXT, Alarm_Pattern TEXT, IsBell_Alarm BOOLEAN,
    Settings_Adopted BOOLEAN, Update_Date DATETIME);
CREATE TABLE AlarmDrills (ID INTEGER PRIMARY KEY AUTOINCREMENT, Drill_Date DATETIME, IsBell_Alarm BOOLEAN,
    Drill_Settings TEXT, Settings_Adopted BOOLEAN, Update_Date DATETIME);
CREATE TABLE SavedQueries (Name TEXT PRIMARY KEY, SQL TEXT NOT NULL);

INSERT INTO SavedQueries (Name, SQL) VALUES
('spGetSystemInfo', 'SELECT * FROM SystemInfo WHERE ID = ?1'),
('spDeleteTemplateDayRecord', 'DELETE FROM TemplateDay WHERE ID = ?1'),
('spDeleteTemplateWeekRecord', 'DELETE FROM TemplateWeek WHERE ID = ?1'),
('spDeleteTemplateTermRecord', 'DELETE FROM TemplateTerm WHERE ID = ?1'),
('spAddOneYearInYearIndex', 'INSERT INTO YearIndex (Year_No, Defined_Terms, Update_Date) VALUES (?1, ?2, ?3)'),
('spAddYearTerm', 'INSERT INTO YearTerms (Year_No, Term_No, Start_Date, End_Date, Update_Date) VALUES (?1, ?2, ?3, ?4, ?5)'),
('spUpdateYearTerm', 'UPDATE YearTerms SET Year_No = ?2, Term_No = ?3, Start_Date = ?4, End_Date = ?5, Update_Date = ?6 WHERE ID = ?1'),
('spDeleteOneYearTerm', 'DELETE FROM YearTerms WHERE ID = ?1'),
('spUpdateYearIndex', 'UPDATE YearIndex SET Defined_Terms = ?2, Templated_Terms = ?3, Template_Name = ?4, Template_Type = ?5, Update_Date = ?6 WHERE ID = ?1'),
('spUpdateDefinedTermsInYearIndex', 'UPDATE YearIndex SET Defined_Terms = ?2, Update_Date = ?3 WHERE ID = ?1'),
('spUpdateDefinedAndTemplatedTermsInYearIndex', 'UPDATE YearIndex SET Defined_Terms = ?2, Templated_Terms = ?3, Update_Date = ?4 WHERE ID = ?1'),
('spUpdateTemplatedTermsInYearIndex', 'UPDATE YearIndex SET Templated_Terms = ?2, Update_Date = ?3 WHERE Year_No = ?1'),
('spUpdateTemplateInfoInYearIndex', 'UPDATE YearIndex SET Templated_Terms = ?2, Template_Name = ?3, Template_Type = ?4, Update_Date = ?5 WHERE ID = ?1 OR Year_No = ?1'),
('spResetOddYearTermValidities', 'UPDATE YearTerms SET Validity = ?1 WHERE Year_No % 2 = 1'),
('spResetEvenYearTermValidities', 'UPDATE YearTerms SET Validity = ?1 WHERE Year_No % 2 = 0'),
('spAddOneHoliday', 'INSERT INTO InSemesterHoliday (Holiday_Year, Holiday_Name, Holiday_Date, Update_Date) VALUES (?1, ?2, ?3, ?4)'),
('spRenameOneHoliday', 'UPDATE InSemesterHoliday SET Holiday_Name = ?2, Update_Date = ?3 WHERE ID = ?1'),
('spDeleteOneHoliday', 'DELETE FROM InSemesterHoliday WHERE ID = ?1'),
('spDeleteOneHolidayByDate', 'DELETE FROM InSemesterHoliday WHERE Holiday_Date = ?1'),
('spUpdateTimetableInSpecificDayOdd', 'UPDATE SpecificDayOdd SET Bell_Pointer = ?2, Bell_Settings = ?3, Settings_Adopted = ?4, Update_Date = ?5 WHERE Day_No = ?1'),
('spUpdateTimetableInSpecificDayEven', 'UPDATE SpecificDayEven SET Bell_Pointer = ?2, Bell_Settings = ?3, Settings_Adopted = ?4, Update_Date = ?5 WHERE Day_No = ?1'),
('spInitialiseSpecificDayOdd', 'UPDATE SpecificDayOdd SET Year_No = ?1, Bell_Pointer = ?2, Bell_Settings = ?3, Settings_Adopted = ?4, Update_Date = ?5'),
('spInitialiseSpecificDayEven', 'UPDATE SpecificDayEven SET Year_No = ?1, Bell_Pointer = ?2, Bell_Settings = ?3, Settings_Adopted = ?4, Update_Date = ?5'),
('spUpdateSpecificDayOdd', 'UPDATE SpecificDayOdd SET Bell_Pointer = ?3, Bell_Settings = ?4, Settings_Adopted = ?5, Update_Date = ?6 WHERE Day_No = ?1 AND Year_No = ?2'),
('spUpdateSpecificDayEven', 'UPDATE SpecificDayEven SET Bell_Pointer = ?3, Bell_Settings = ?4, Settings_Adopted = ?5, Update_Date = ?6 WHERE Day_No = ?1 AND Year_No = ?2'),
('spUpdatePeriodSpecificDayOdd', 'UPDATE SpecificDayOdd SET Bell_Pointer = ?4, Bell_Settings = ?5, Settings_Adopted = ?6, Update_Date = ?7 WHERE Day_No BETWEEN ?1 AND ?2 AND Year_No = ?3'),
('spUpdatePeriodSpecificDayEven', 'UPDATE SpecificDayEven SET Bell_Pointer = ?4, Bell_Settings = ?5, Settings_Adopted = ?6, Update_Date = ?7 WHERE Day_No BETWEEN ?1 AND ?2 AND Year_No = ?3'),
('spDeleteRowSpecificDayOdd', 'UPDATE SpecificDayOdd SET Bell_Pointer = -1, Bell_Settings = NULL WHERE Day_No = ?1'),
('spDeleteRowSpecificDayEven', 'UPDATE SpecificDayEven SET Bell_Pointer = -1, Bell_Settings = NULL WHERE Day_No = ?1'),
('spAddTemplateDay', 'INSERT INTO TemplateDay (Name, Bell_Settings, Update_Date) VALUES (?1, ?2, ?3)'),
('spUpdateTemplateDay', 'UPDATE TemplateDay SET Name = ?2, Bell_Settings = ?3, Update_Date = ?4 WHERE ID = ?1'),
('spAddTemplateWeek', 'INSERT INTO TemplateWeek (Name, Day_IDs, Update_Date) VALUES (?1, ?2, ?3)'),
('spUpdateTemplateWeek', 'UPDATE TemplateWeek SET Name = ?2, Day_IDs = ?3, Update_Date = ?4 WHERE ID = ?1'),
('spAddTemplateTerm', 'INSERT INTO TemplateTerm (Name, Week_IDs, Update_Date) VALUES (?1, ?2, ?3)'),
('spUpdateTemplateTerm', 'UPDATE TemplateTerm SET Name = ?2, Week_IDs = ?3, Update_Date = ?4 WHERE ID = ?1'),
('spAddUserAccount', 'INSERT INTO UserAccount (User_Name, User_Type, Pass_word, Create_Date) VALUES (?1, ?2, ?3, ?4)'),
('spChangePassword', 'UPDATE UserAccount SET Pass_word = ?2, Update_Date = ?3 WHERE ID = ?1'),
('spChangeUserType', 'UPDATE UserAccount SET User_Type = ?2, Update_Date = ?3 WHERE ID = ?1'),
('spChangeUserTypeAndPassword', 'UPDATE UserAccount SET Pass_word = ?2, User_Type = ?3, Update_Date = ?4 WHERE ID = ?1'),
('spDeleteOneUserAccount', 'DELETE FROM UserAccount WHERE ID = ?1'),
('spAddSchoolInfo', 'INSERT INTO SchoolInfo (School_Name, Office_Email, MOE_No, Create_Date) VALUES (?1, ?2, ?3, ?4)'),
('spUpdateSchoolInfo', 'UPDATE SchoolInfo SET School_Name = ?2, Office_Email = ?3, MOE_No = ?4, Update_Date = ?5 WHERE ID = ?1'),
('spAddSystemInfo', 'INSERT INTO SystemInfo (Bell_Device_Type, Alarm_Device_Type, Relay_Port, Verifying_User, Set_Mobile_Alarm, Settings_Adopted, Create_Date) VALUES (?1, ?2, ?3, ?4, ?5, ?6, ?7)'),
('spUpdateSystemInfo', 'UPDATE SystemInfo SET Bell_Device_Type = ?2, Alarm_Device_Type = ?3, Relay_Port = ?4, Verifying_User = ?5, Set_Mobile_Alarm = ?6, Settings_Adopted = ?7, Update_Date = ?8 WHERE ID = ?1'),
('spAddAlarm', 'INSERT INTO Alarm (Alarm_Name, Alarm_Pattern, IsBell_Alarm, Settings_Adopted, Update_Date) VALUES (?1, ?2, ?3, ?4, ?5)'),
('spUpdateAlarm', 'UPDATE Alarm SET Alarm_Name = ?2, Alarm_Pattern = ?3, IsBell_Alarm = ?4, Settings_Adopted = ?5, Update_Date = ?6 WHERE ID = ?1'),
('spDeleteAlarm', 'DELETE FROM Alarm WHERE ID = ?1'),
('spUpdateAlarmAdoptedByType', 'UPDATE Alarm SET Settings_Adopted = ?2, Update_Date = ?3 WHERE IsBell_Alarm = ?1'),
('spAddAlarmDrill', 'INSERT INTO AlarmDrills (IsBell_Alarm, Drill_Date, Drill_Settings, Settings_Adopted, Update_Date) VALUES (?1, ?2, ?3, ?4, ?5)'),
('spUpdateAlarmDrill', 'UPDATE AlarmDrills SET IsBell_Alarm = ?2, Drill_Date = ?3, Drill_Settings = ?4, Settings_Adopted = ?5, Update_Date = ?6 WHERE ID = ?1'),
('spDeleteAlarmDrill', 'DELETE FROM AlarmDrills WHERE ID = ?1'),
('spUpdateICode', 'UPDATE SystemInfo SET I_Code = ?2, Update_Date = ?3 WHERE ID = ?1'),
('spUpdateBCode', 'UPDATE SystemInfo SET B_Code = ?2, Update_Date = ?3 WHERE ID = ?1');

-- A new install: the system settings row, the administrator account (first password: changeme) and
-- one row for every day of the year in both day tables, stamped with this year and next year.
INSERT INTO SystemInfo (ID, Bell_Device_Type, Alarm_Device_Type, Relay_Port, Verifying_User, Set_Mobile_Alarm, Settings_Adopted)
VALUES (1, 1, 1, 'COM1', 0, 0, 0);
INSERT INTO UserAccount (User_Name, Pass_word, User_Type) VALUES ('administrator', 'changeme', 3);
WITH RECURSIVE Days(Day_No) AS (SELECT 1 UNION ALL SELECT Day_No + 1 FROM Days WHERE Day_No < 366),
    Years(This_Year) AS (SELECT CAST(strftime('%Y', 'now', 'localtime') AS INT))
INSERT INTO SpecificDayOdd (Day_No, Year_No, CommonYear_Date, LeapYear_Date, Bell_Pointer, Bell_Settings, Settings_Adopted)
SELECT Day_No, This_Year + 1 - This_Year % 2, CASE WHEN Day_No < 366 THEN strftime('%d/%m', '2001-01-01', '+' || (Day_No - 1) || ' days') END,
    strftime('%d/%m', '2000-01-01', '+' || (Day_No - 1) || ' days'), -1, '', 0 FROM Days, Years;
INSERT INTO SpecificDayEven (Day_No, Year_No, CommonYear_Date, LeapYear_Date, Bell_Pointer, Bell_Settings, Settings_Adopted)
SELECT Day_No, This_Year + This_Year % 2, CommonYear_Date, LeapYear_Date, -1, '', 0
FROM SpecificDayOdd, (SELECT CAST(strftime('%Y', 'now', 'localtime') AS INT) AS This_Year);
