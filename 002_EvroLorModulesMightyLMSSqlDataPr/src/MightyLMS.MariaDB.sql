-- MightyLMS schema for MariaDB 10.11: one table per entity and every EvroLorMLMS_* procedure
-- that the controllers in this folder call.
--
-- Run on an empty or an existing database:  mariadb <db> < MightyLMS.MariaDB.sql
-- Tables are created only if missing; procedures are dropped and created again.
--
-- Conventions (they follow the data layer):
-- * Controllers run CALL name(?, ?, ...) and bind values by position, so each procedure
--   takes exactly the arguments the controller passes, in that order.
-- * Column names are the Info property names (leading underscores included), because CBO
--   fills objects by column name.
-- * The controllers send -1, "" and MinValue as NULL, so every column but the key is NULL-able.
--   No foreign keys. _ModuleID and _UserID/_CourseAdminID/CreatedByUser refer to DNN.
-- * Dates are kept as text exactly as the code sends them (en-US, e.g. 12/15/2026 7:40:00 PM).
-- * Inserts return the new key as their one scalar (SELECT LAST_INSERT_ID()).
-- * Updates take the key first, then the Insert arguments in the same order.
-- * Lists the screens renumber come back ordered by their number column.
-- * Procedure names are spelled as the code spells them ("Evalutaions"; the table is
--   EvroLorMLMS_Evaluations). Two names in the code are longer than MariaDB's 64-character
--   limit; they are created under their first 64 characters (see those procedures).

-- ---------------------------------------------------------------- tables

CREATE TABLE IF NOT EXISTS EvroLorMLMS_CertViewHistory (
    CertViewHistoryID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseStudentID INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_CourseFiles (
    CourseFileID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseID INT NULL,
    FileNumber INT NULL,
    FileTitle VARCHAR(255) NULL,
    FileDesc TEXT NULL,
    IsExternalURL TINYINT(1) NULL,
    ExternalURL VARCHAR(2000) NULL,
    FileName VARCHAR(255) NULL,
    FileExtension VARCHAR(255) NULL,
    WebFileSystemPath VARCHAR(2000) NULL,
    WebFileSystemFileName VARCHAR(255) NULL,
    PlayerWidth INT NULL,
    PlayerHeight INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_CourseLinks (
    CourseLinkID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    _CourseID INT NULL,
    LinkNumber INT NULL,
    LinkTitle VARCHAR(255) NULL,
    LinkDesc TEXT NULL,
    LinkURL VARCHAR(2000) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_CourseStudents (
    CourseStudentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseID INT NULL,
    _StudentID INT NULL,
    DateStarted VARCHAR(50) NULL,
    DateCompleted VARCHAR(50) NULL,
    IsSignedCompleted TINYINT(1) NULL,
    IsTestCompleted TINYINT(1) NULL,
    IsEvalCompleted TINYINT(1) NULL,
    HasPassed TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_CourseSuppFiles (
    CourseSuppFileID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseID INT NULL,
    FileNumber INT NULL,
    FileTitle VARCHAR(255) NULL,
    FileDesc TEXT NULL,
    FileName VARCHAR(255) NULL,
    FileExtension VARCHAR(255) NULL,
    WebFileSystemPath VARCHAR(2000) NULL,
    WebFileSystemFileName VARCHAR(255) NULL,
    PlayerWidth INT NULL,
    PlayerHeight INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_CourseTypes (
    CourseTypeID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    CourseType VARCHAR(255) NULL,
    CourseTypeDesc TEXT NULL,
    IsUnlimitedAttendees TINYINT(1) NULL,
    DefaultMaxAttendees INT NULL,
    IsPhysicalClassroom TINYINT(1) NULL,
    IsOnline TINYINT(1) NULL,
    IsSelfPaced TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_Courses (
    CourseID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    _CourseTypeID INT NULL,
    _EvaluationID INT NULL,
    _CourseAdminID INT NULL,
    _LocationID INT NULL,
    CEUs FLOAT NULL,
    CourseName VARCHAR(255) NULL,
    CourseIDNumber VARCHAR(255) NULL,
    CourseDesc TEXT NULL,
    MaxAttendees INT NULL,
    MinNumberQuestions INT NULL,
    MaxNumberQuestions INT NULL,
    NumQuestionsToAsk INT NULL,
    IsMultiSection TINYINT(1) NULL,
    IsTestRequired TINYINT(1) NULL,
    IsEvaluationRequired TINYINT(1) NULL,
    _PassCriteriaTypeID INT NULL,
    PassCriteriaValue INT NULL,
    RetirementDate VARCHAR(50) NULL,
    IsRetired TINYINT(1) NULL,
    IsActive TINYINT(1) NULL,
    CourseStartDate VARCHAR(50) NULL,
    CourseEndDate VARCHAR(50) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_EvalQuestions (
    EvaluationQuestionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _EvaluationID INT NULL,
    EvalQuestionNumber INT NULL,
    EvalQuestionText TEXT NULL,
    DisplayOrder INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_EvalScaleValues (
    EvaluationScaleID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _EvaluationID INT NULL,
    ScaleDisplay VARCHAR(255) NULL,
    ScaleValue INT NULL,
    DisplayOrder INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_Evaluations (
    EvaluationID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    EvalName VARCHAR(255) NULL,
    EvalDesc TEXT NULL,
    IsDefault TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_Facilities (
    FacilityID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    _FacilityTypeID INT NULL,
    FacilityName VARCHAR(255) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_FacilityTypes (
    FacilityTypeID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    FacilityType VARCHAR(255) NULL,
    IsAffiliate TINYINT(1) NULL,
    IsOther TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_Locations (
    LocationID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    IsEnabled TINYINT(1) NULL,
    LocationName VARCHAR(255) NULL,
    LocationDesc TEXT NULL,
    ContactPerson VARCHAR(255) NULL,
    Address1 VARCHAR(255) NULL,
    Address2 VARCHAR(255) NULL,
    City VARCHAR(255) NULL,
    State VARCHAR(255) NULL,
    PostalCode VARCHAR(255) NULL,
    Country VARCHAR(255) NULL,
    Phone1 VARCHAR(255) NULL,
    Phone2 VARCHAR(255) NULL,
    URL VARCHAR(2000) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_OtherFacilities (
    OtherFacilityID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _FacilityTypeID INT NULL,
    _StudentID INT NULL,
    OtherFacilityName VARCHAR(255) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_PassCriteriaTypes (
    PassCriteriaTypeID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    CriteriaName VARCHAR(255) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_Professions (
    ProfessionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    ProfessionName VARCHAR(255) NULL,
    ProfessionDesc TEXT NULL,
    IsEligibleForCEUs TINYINT(1) NULL,
    IsMisc1Required TINYINT(1) NULL,
    IsMisc2Required TINYINT(1) NULL,
    IsMisc3Required TINYINT(1) NULL,
    IsMisc4Required TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_StudentCourseEvalAnswers (
    StudentClassEvalAnswerID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseStudentID INT NULL,
    _EvaluationQuestionID INT NULL,
    _EvaluationScaleID INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_StudentCourseEvals (
    StudenCourseEvalID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseStudentID INT NULL,
    IsCompleted TINYINT(1) NULL,
    DateStarted VARCHAR(50) NULL,
    DateCompleted VARCHAR(50) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_StudentTestAnswers (
    StudentAnswerID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseStudentID INT NULL,
    _TestAnswerID INT NULL,
    IsCorrectAnswer TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_Students (
    StudentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _ModuleID INT NULL,
    _UserID INT NULL,
    _FacilityID INT NULL,
    _ProfessionID INT NULL,
    Address1 VARCHAR(255) NULL,
    Address2 VARCHAR(255) NULL,
    City VARCHAR(255) NULL,
    State VARCHAR(255) NULL,
    Country VARCHAR(255) NULL,
    Zip VARCHAR(255) NULL,
    Phone VARCHAR(255) NULL,
    Misc1 VARCHAR(255) NULL,
    Misc2 VARCHAR(255) NULL,
    Misc3 VARCHAR(255) NULL,
    Misc4 VARCHAR(255) NULL,
    IsActive TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_TestAnswers (
    TestAnswerID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _TestQuestionID INT NULL,
    TestAnswerNumber INT NULL,
    TestAnswerText TEXT NULL,
    TestAnswerDesc TEXT NULL,
    DisplayOrder INT NULL,
    IsCorrectAnswer TINYINT(1) NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS EvroLorMLMS_TestQuestions (
    TestQuestionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    _CourseID INT NULL,
    TestQuestionNumber INT NULL,
    TestQuestionText TEXT NULL,
    TestQuestionDesc TEXT NULL,
    DisplayOrder INT NULL,
    CreatedByUser INT NULL,
    CreatedDate VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- procedures

DELIMITER //

-- ================================================================ CertViewHistory

DROP PROCEDURE IF EXISTS EvroLorMLMS_CertViewHistory_Insert//
CREATE PROCEDURE EvroLorMLMS_CertViewHistory_Insert(
    IN p_CourseStudentID INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_CertViewHistory (_CourseStudentID, CreatedByUser, CreatedDate)
    VALUES (p_CourseStudentID, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CertViewHistory_Update//
CREATE PROCEDURE EvroLorMLMS_CertViewHistory_Update(
    IN p_CertViewHistoryID INT,
    IN p_CourseStudentID INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_CertViewHistory SET
        _CourseStudentID = p_CourseStudentID,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CertViewHistoryID = p_CertViewHistoryID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CertViewHistory_Delete//
CREATE PROCEDURE EvroLorMLMS_CertViewHistory_Delete(
    IN p_CertViewHistoryID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_CertViewHistory WHERE CertViewHistoryID = p_CertViewHistoryID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CertViewHistory_SelectByID//
CREATE PROCEDURE EvroLorMLMS_CertViewHistory_SelectByID(
    IN p_CertViewHistoryID INT
)
BEGIN
    SELECT CertViewHistoryID, _CourseStudentID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CertViewHistory
    WHERE CertViewHistoryID = p_CertViewHistoryID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CertViewHistory_SelectALL//
CREATE PROCEDURE EvroLorMLMS_CertViewHistory_SelectALL()
BEGIN
    SELECT CertViewHistoryID, _CourseStudentID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CertViewHistory
    ORDER BY CertViewHistoryID;
END//

-- The parameter is named StudentCourseID in the code; the column is _CourseStudentID.
DROP PROCEDURE IF EXISTS EvroLorMLMS_CertViewHistory_SelectBy_StudentCourseID//
CREATE PROCEDURE EvroLorMLMS_CertViewHistory_SelectBy_StudentCourseID(
    IN p_StudentCourseID INT
)
BEGIN
    SELECT CertViewHistoryID, _CourseStudentID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CertViewHistory
    WHERE _CourseStudentID = p_StudentCourseID
    ORDER BY CertViewHistoryID;
END//

-- ================================================================ CourseFiles

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseFiles_Insert//
CREATE PROCEDURE EvroLorMLMS_CourseFiles_Insert(
    IN p_CourseID INT,
    IN p_FileNumber INT,
    IN p_FileTitle VARCHAR(255),
    IN p_FileDesc TEXT,
    IN p_IsExternalURL TINYINT(1),
    IN p_ExternalURL VARCHAR(2000),
    IN p_FileName VARCHAR(255),
    IN p_FileExtension VARCHAR(255),
    IN p_WebFileSystemPath VARCHAR(2000),
    IN p_WebFileSystemFileName VARCHAR(255),
    IN p_PlayerWidth INT,
    IN p_PlayerHeight INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_CourseFiles (_CourseID, FileNumber, FileTitle, FileDesc, IsExternalURL, ExternalURL, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate)
    VALUES (p_CourseID, p_FileNumber, p_FileTitle, p_FileDesc, p_IsExternalURL, p_ExternalURL, p_FileName, p_FileExtension, p_WebFileSystemPath, p_WebFileSystemFileName, p_PlayerWidth, p_PlayerHeight, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseFiles_Update//
CREATE PROCEDURE EvroLorMLMS_CourseFiles_Update(
    IN p_CourseFileID INT,
    IN p_CourseID INT,
    IN p_FileNumber INT,
    IN p_FileTitle VARCHAR(255),
    IN p_FileDesc TEXT,
    IN p_IsExternalURL TINYINT(1),
    IN p_ExternalURL VARCHAR(2000),
    IN p_FileName VARCHAR(255),
    IN p_FileExtension VARCHAR(255),
    IN p_WebFileSystemPath VARCHAR(2000),
    IN p_WebFileSystemFileName VARCHAR(255),
    IN p_PlayerWidth INT,
    IN p_PlayerHeight INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_CourseFiles SET
        _CourseID = p_CourseID,
        FileNumber = p_FileNumber,
        FileTitle = p_FileTitle,
        FileDesc = p_FileDesc,
        IsExternalURL = p_IsExternalURL,
        ExternalURL = p_ExternalURL,
        FileName = p_FileName,
        FileExtension = p_FileExtension,
        WebFileSystemPath = p_WebFileSystemPath,
        WebFileSystemFileName = p_WebFileSystemFileName,
        PlayerWidth = p_PlayerWidth,
        PlayerHeight = p_PlayerHeight,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CourseFileID = p_CourseFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseFiles_Delete//
CREATE PROCEDURE EvroLorMLMS_CourseFiles_Delete(
    IN p_CourseFileID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_CourseFiles WHERE CourseFileID = p_CourseFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseFiles_SelectByID//
CREATE PROCEDURE EvroLorMLMS_CourseFiles_SelectByID(
    IN p_CourseFileID INT
)
BEGIN
    SELECT CourseFileID, _CourseID, FileNumber, FileTitle, FileDesc, IsExternalURL, ExternalURL, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseFiles
    WHERE CourseFileID = p_CourseFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseFiles_SelectALL//
CREATE PROCEDURE EvroLorMLMS_CourseFiles_SelectALL()
BEGIN
    SELECT CourseFileID, _CourseID, FileNumber, FileTitle, FileDesc, IsExternalURL, ExternalURL, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseFiles
    ORDER BY CourseFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseFiles_SelectBy_CourseID//
CREATE PROCEDURE EvroLorMLMS_CourseFiles_SelectBy_CourseID(
    IN p_CourseID INT
)
BEGIN
    SELECT CourseFileID, _CourseID, FileNumber, FileTitle, FileDesc, IsExternalURL, ExternalURL, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseFiles
    WHERE _CourseID = p_CourseID
    ORDER BY FileNumber, CourseFileID;
END//

-- ================================================================ CourseLinks

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseLinks_Insert//
CREATE PROCEDURE EvroLorMLMS_CourseLinks_Insert(
    IN p_ModuleID INT,
    IN p_CourseID INT,
    IN p_LinkNumber INT,
    IN p_LinkTitle VARCHAR(255),
    IN p_LinkDesc TEXT,
    IN p_LinkURL VARCHAR(2000),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_CourseLinks (_ModuleID, _CourseID, LinkNumber, LinkTitle, LinkDesc, LinkURL, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_CourseID, p_LinkNumber, p_LinkTitle, p_LinkDesc, p_LinkURL, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseLinks_Update//
CREATE PROCEDURE EvroLorMLMS_CourseLinks_Update(
    IN p_CourseLinkID INT,
    IN p_ModuleID INT,
    IN p_CourseID INT,
    IN p_LinkNumber INT,
    IN p_LinkTitle VARCHAR(255),
    IN p_LinkDesc TEXT,
    IN p_LinkURL VARCHAR(2000),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_CourseLinks SET
        _ModuleID = p_ModuleID,
        _CourseID = p_CourseID,
        LinkNumber = p_LinkNumber,
        LinkTitle = p_LinkTitle,
        LinkDesc = p_LinkDesc,
        LinkURL = p_LinkURL,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CourseLinkID = p_CourseLinkID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseLinks_Delete//
CREATE PROCEDURE EvroLorMLMS_CourseLinks_Delete(
    IN p_CourseLinkID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_CourseLinks WHERE CourseLinkID = p_CourseLinkID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseLinks_SelectByID//
CREATE PROCEDURE EvroLorMLMS_CourseLinks_SelectByID(
    IN p_CourseLinkID INT
)
BEGIN
    SELECT CourseLinkID, _ModuleID, _CourseID, LinkNumber, LinkTitle, LinkDesc, LinkURL, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseLinks
    WHERE CourseLinkID = p_CourseLinkID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseLinks_SelectALL//
CREATE PROCEDURE EvroLorMLMS_CourseLinks_SelectALL()
BEGIN
    SELECT CourseLinkID, _ModuleID, _CourseID, LinkNumber, LinkTitle, LinkDesc, LinkURL, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseLinks
    ORDER BY CourseLinkID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseLinks_SelectBy_CourseID//
CREATE PROCEDURE EvroLorMLMS_CourseLinks_SelectBy_CourseID(
    IN p_CourseID INT
)
BEGIN
    SELECT CourseLinkID, _ModuleID, _CourseID, LinkNumber, LinkTitle, LinkDesc, LinkURL, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseLinks
    WHERE _CourseID = p_CourseID
    ORDER BY LinkNumber, CourseLinkID;
END//

-- ================================================================ CourseStudents

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_Insert//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_Insert(
    IN p_CourseID INT,
    IN p_StudentID INT,
    IN p_DateStarted VARCHAR(50),
    IN p_DateCompleted VARCHAR(50),
    IN p_IsSignedCompleted TINYINT(1),
    IN p_IsTestCompleted TINYINT(1),
    IN p_IsEvalCompleted TINYINT(1),
    IN p_HasPassed TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_CourseStudents (_CourseID, _StudentID, DateStarted, DateCompleted, IsSignedCompleted, IsTestCompleted, IsEvalCompleted, HasPassed, CreatedByUser, CreatedDate)
    VALUES (p_CourseID, p_StudentID, p_DateStarted, p_DateCompleted, p_IsSignedCompleted, p_IsTestCompleted, p_IsEvalCompleted, p_HasPassed, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_Update//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_Update(
    IN p_CourseStudentID INT,
    IN p_CourseID INT,
    IN p_StudentID INT,
    IN p_DateStarted VARCHAR(50),
    IN p_DateCompleted VARCHAR(50),
    IN p_IsSignedCompleted TINYINT(1),
    IN p_IsTestCompleted TINYINT(1),
    IN p_IsEvalCompleted TINYINT(1),
    IN p_HasPassed TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_CourseStudents SET
        _CourseID = p_CourseID,
        _StudentID = p_StudentID,
        DateStarted = p_DateStarted,
        DateCompleted = p_DateCompleted,
        IsSignedCompleted = p_IsSignedCompleted,
        IsTestCompleted = p_IsTestCompleted,
        IsEvalCompleted = p_IsEvalCompleted,
        HasPassed = p_HasPassed,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CourseStudentID = p_CourseStudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_Delete//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_Delete(
    IN p_CourseStudentID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_CourseStudents WHERE CourseStudentID = p_CourseStudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_SelectByID//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_SelectByID(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT CourseStudentID, _CourseID, _StudentID, DateStarted, DateCompleted, IsSignedCompleted, IsTestCompleted, IsEvalCompleted, HasPassed, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseStudents
    WHERE CourseStudentID = p_CourseStudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_SelectALL//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_SelectALL()
BEGIN
    SELECT CourseStudentID, _CourseID, _StudentID, DateStarted, DateCompleted, IsSignedCompleted, IsTestCompleted, IsEvalCompleted, HasPassed, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseStudents
    ORDER BY CourseStudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_SelectBy_CourseID//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_SelectBy_CourseID(
    IN p_CourseID INT
)
BEGIN
    SELECT CourseStudentID, _CourseID, _StudentID, DateStarted, DateCompleted, IsSignedCompleted, IsTestCompleted, IsEvalCompleted, HasPassed, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseStudents
    WHERE _CourseID = p_CourseID
    ORDER BY CourseStudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudents_SelectBy_StudentID//
CREATE PROCEDURE EvroLorMLMS_CourseStudents_SelectBy_StudentID(
    IN p_StudentID INT
)
BEGIN
    SELECT CourseStudentID, _CourseID, _StudentID, DateStarted, DateCompleted, IsSignedCompleted, IsTestCompleted, IsEvalCompleted, HasPassed, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseStudents
    WHERE _StudentID = p_StudentID
    ORDER BY CourseStudentID;
END//

-- A student's enrolments in one module's courses, joined with the course.
-- GetCompleted = 1: completed courses (the evaluation step is done, IsEvalCompleted = 1);
-- GetCompleted = 0: active courses (everything else: not viewed, test open, failed, eval open).
-- CourseID and StudentID carry no underscore here, as in CourseStudentsCoursesDataInfo.
DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudentsCoursesData_SelectBy_StudentID//
CREATE PROCEDURE EvroLorMLMS_CourseStudentsCoursesData_SelectBy_StudentID(
    IN p_ModuleID INT,
    IN p_StudentID INT,
    IN p_GetCompleted TINYINT(1)
)
BEGIN
    SELECT cs.CourseStudentID,
           cs._CourseID AS CourseID,
           cs._StudentID AS StudentID,
           c._ModuleID,
           cs.IsSignedCompleted,
           cs.IsTestCompleted,
           cs.IsEvalCompleted,
           cs.HasPassed,
           cs.DateStarted,
           cs.DateCompleted,
           c.CourseIDNumber,
           c.CourseName,
           c.CourseDesc,
           c.CEUs,
           c.IsRetired
    FROM EvroLorMLMS_CourseStudents cs
    JOIN EvroLorMLMS_Courses c ON c.CourseID = cs._CourseID
    WHERE c._ModuleID = p_ModuleID
      AND cs._StudentID = p_StudentID
      AND COALESCE(cs.IsEvalCompleted, 0) = COALESCE(p_GetCompleted, 0)
    ORDER BY cs.CourseStudentID;
END//

-- The answers one enrolment gave, with their questions.
-- The code calls EvroLorMLMS_CourseStudentsTestQuestionsAnswersData_SelectBy_CourseStudentID (75 characters);
-- MariaDB names hold at most 64, so it is created under its first 64 characters.
DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseStudentsTestQuestionsAnswersData_SelectBy_Cour//
CREATE PROCEDURE EvroLorMLMS_CourseStudentsTestQuestionsAnswersData_SelectBy_Cour(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT sta._CourseStudentID AS CourseStudentID,
           tq.TestQuestionNumber,
           tq.TestQuestionText,
           tq.TestQuestionDesc,
           sta.IsCorrectAnswer
    FROM EvroLorMLMS_StudentTestAnswers sta
    JOIN EvroLorMLMS_TestAnswers ta ON ta.TestAnswerID = sta._TestAnswerID
    JOIN EvroLorMLMS_TestQuestions tq ON tq.TestQuestionID = ta._TestQuestionID
    WHERE sta._CourseStudentID = p_CourseStudentID
    ORDER BY tq.TestQuestionNumber, sta.StudentAnswerID;
END//

-- ================================================================ CourseSuppFiles

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseSuppFiles_Insert//
CREATE PROCEDURE EvroLorMLMS_CourseSuppFiles_Insert(
    IN p_CourseID INT,
    IN p_FileNumber INT,
    IN p_FileTitle VARCHAR(255),
    IN p_FileDesc TEXT,
    IN p_FileName VARCHAR(255),
    IN p_FileExtension VARCHAR(255),
    IN p_WebFileSystemPath VARCHAR(2000),
    IN p_WebFileSystemFileName VARCHAR(255),
    IN p_PlayerWidth INT,
    IN p_PlayerHeight INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_CourseSuppFiles (_CourseID, FileNumber, FileTitle, FileDesc, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate)
    VALUES (p_CourseID, p_FileNumber, p_FileTitle, p_FileDesc, p_FileName, p_FileExtension, p_WebFileSystemPath, p_WebFileSystemFileName, p_PlayerWidth, p_PlayerHeight, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseSuppFiles_Update//
CREATE PROCEDURE EvroLorMLMS_CourseSuppFiles_Update(
    IN p_CourseSuppFileID INT,
    IN p_CourseID INT,
    IN p_FileNumber INT,
    IN p_FileTitle VARCHAR(255),
    IN p_FileDesc TEXT,
    IN p_FileName VARCHAR(255),
    IN p_FileExtension VARCHAR(255),
    IN p_WebFileSystemPath VARCHAR(2000),
    IN p_WebFileSystemFileName VARCHAR(255),
    IN p_PlayerWidth INT,
    IN p_PlayerHeight INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_CourseSuppFiles SET
        _CourseID = p_CourseID,
        FileNumber = p_FileNumber,
        FileTitle = p_FileTitle,
        FileDesc = p_FileDesc,
        FileName = p_FileName,
        FileExtension = p_FileExtension,
        WebFileSystemPath = p_WebFileSystemPath,
        WebFileSystemFileName = p_WebFileSystemFileName,
        PlayerWidth = p_PlayerWidth,
        PlayerHeight = p_PlayerHeight,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CourseSuppFileID = p_CourseSuppFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseSuppFiles_Delete//
CREATE PROCEDURE EvroLorMLMS_CourseSuppFiles_Delete(
    IN p_CourseSuppFileID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_CourseSuppFiles WHERE CourseSuppFileID = p_CourseSuppFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseSuppFiles_SelectByID//
CREATE PROCEDURE EvroLorMLMS_CourseSuppFiles_SelectByID(
    IN p_CourseSuppFileID INT
)
BEGIN
    SELECT CourseSuppFileID, _CourseID, FileNumber, FileTitle, FileDesc, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseSuppFiles
    WHERE CourseSuppFileID = p_CourseSuppFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseSuppFiles_SelectALL//
CREATE PROCEDURE EvroLorMLMS_CourseSuppFiles_SelectALL()
BEGIN
    SELECT CourseSuppFileID, _CourseID, FileNumber, FileTitle, FileDesc, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseSuppFiles
    ORDER BY CourseSuppFileID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseSuppFiles_SelectBy_CourseID//
CREATE PROCEDURE EvroLorMLMS_CourseSuppFiles_SelectBy_CourseID(
    IN p_CourseID INT
)
BEGIN
    SELECT CourseSuppFileID, _CourseID, FileNumber, FileTitle, FileDesc, FileName, FileExtension, WebFileSystemPath, WebFileSystemFileName, PlayerWidth, PlayerHeight, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseSuppFiles
    WHERE _CourseID = p_CourseID
    ORDER BY FileNumber, CourseSuppFileID;
END//

-- ================================================================ CourseTypes

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseTypes_Insert//
CREATE PROCEDURE EvroLorMLMS_CourseTypes_Insert(
    IN p_ModuleID INT,
    IN p_CourseType VARCHAR(255),
    IN p_CourseTypeDesc TEXT,
    IN p_IsUnlimitedAttendees TINYINT(1),
    IN p_DefaultMaxAttendees INT,
    IN p_IsPhysicalClassroom TINYINT(1),
    IN p_IsOnline TINYINT(1),
    IN p_IsSelfPaced TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_CourseTypes (_ModuleID, CourseType, CourseTypeDesc, IsUnlimitedAttendees, DefaultMaxAttendees, IsPhysicalClassroom, IsOnline, IsSelfPaced, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_CourseType, p_CourseTypeDesc, p_IsUnlimitedAttendees, p_DefaultMaxAttendees, p_IsPhysicalClassroom, p_IsOnline, p_IsSelfPaced, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseTypes_Update//
CREATE PROCEDURE EvroLorMLMS_CourseTypes_Update(
    IN p_CourseTypeID INT,
    IN p_ModuleID INT,
    IN p_CourseType VARCHAR(255),
    IN p_CourseTypeDesc TEXT,
    IN p_IsUnlimitedAttendees TINYINT(1),
    IN p_DefaultMaxAttendees INT,
    IN p_IsPhysicalClassroom TINYINT(1),
    IN p_IsOnline TINYINT(1),
    IN p_IsSelfPaced TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_CourseTypes SET
        _ModuleID = p_ModuleID,
        CourseType = p_CourseType,
        CourseTypeDesc = p_CourseTypeDesc,
        IsUnlimitedAttendees = p_IsUnlimitedAttendees,
        DefaultMaxAttendees = p_DefaultMaxAttendees,
        IsPhysicalClassroom = p_IsPhysicalClassroom,
        IsOnline = p_IsOnline,
        IsSelfPaced = p_IsSelfPaced,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CourseTypeID = p_CourseTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseTypes_Delete//
CREATE PROCEDURE EvroLorMLMS_CourseTypes_Delete(
    IN p_CourseTypeID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_CourseTypes WHERE CourseTypeID = p_CourseTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseTypes_SelectByID//
CREATE PROCEDURE EvroLorMLMS_CourseTypes_SelectByID(
    IN p_CourseTypeID INT
)
BEGIN
    SELECT CourseTypeID, _ModuleID, CourseType, CourseTypeDesc, IsUnlimitedAttendees, DefaultMaxAttendees, IsPhysicalClassroom, IsOnline, IsSelfPaced, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseTypes
    WHERE CourseTypeID = p_CourseTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseTypes_SelectALL//
CREATE PROCEDURE EvroLorMLMS_CourseTypes_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseTypeID, _ModuleID, CourseType, CourseTypeDesc, IsUnlimitedAttendees, DefaultMaxAttendees, IsPhysicalClassroom, IsOnline, IsSelfPaced, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_CourseTypes
    WHERE _ModuleID = p_ModuleID
    ORDER BY CourseTypeID;
END//

-- Seeds a module's course types once (does nothing if the module has any).
-- The first one is preselected on the new-course screen.
DROP PROCEDURE IF EXISTS EvroLorMLMS_CourseTypes_Init//
CREATE PROCEDURE EvroLorMLMS_CourseTypes_Init(
    IN p_ModuleID INT,
    IN p_UserID INT
)
BEGIN
    DECLARE v_Now VARCHAR(50) DEFAULT DATE_FORMAT(NOW(), '%c/%e/%Y %l:%i:%s %p');
    IF NOT EXISTS (SELECT 1 FROM EvroLorMLMS_CourseTypes WHERE _ModuleID = p_ModuleID) THEN
        INSERT INTO EvroLorMLMS_CourseTypes (_ModuleID, CourseType, CourseTypeDesc, IsUnlimitedAttendees,
            DefaultMaxAttendees, IsPhysicalClassroom, IsOnline, IsSelfPaced, CreatedByUser, CreatedDate)
        VALUES
            (p_ModuleID, 'Online Self-Paced', 'Online course taken at the student''s own pace', 1, 0, 0, 1, 1, NULLIF(p_UserID, -1), v_Now),
            (p_ModuleID, 'Online Instructor-Led', 'Online course held at set times by an instructor', 0, 50, 0, 1, 0, NULLIF(p_UserID, -1), v_Now),
            (p_ModuleID, 'Classroom', 'Course held by an instructor in a classroom', 0, 25, 1, 0, 0, NULLIF(p_UserID, -1), v_Now);
    END IF;
END//

-- ================================================================ Courses

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_Insert//
CREATE PROCEDURE EvroLorMLMS_Courses_Insert(
    IN p_ModuleID INT,
    IN p_CourseTypeID INT,
    IN p_EvaluationID INT,
    IN p_CourseAdminID INT,
    IN p_LocationID INT,
    IN p_CEUs FLOAT,
    IN p_CourseName VARCHAR(255),
    IN p_CourseIDNumber VARCHAR(255),
    IN p_CourseDesc TEXT,
    IN p_MaxAttendees INT,
    IN p_MinNumberQuestions INT,
    IN p_MaxNumberQuestions INT,
    IN p_NumQuestionsToAsk INT,
    IN p_IsMultiSection TINYINT(1),
    IN p_IsTestRequired TINYINT(1),
    IN p_IsEvaluationRequired TINYINT(1),
    IN p_PassCriteriaTypeID INT,
    IN p_PassCriteriaValue INT,
    IN p_RetirementDate VARCHAR(50),
    IN p_IsRetired TINYINT(1),
    IN p_IsActive TINYINT(1),
    IN p_CourseStartDate VARCHAR(50),
    IN p_CourseEndDate VARCHAR(50),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_Courses (_ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_CourseTypeID, p_EvaluationID, p_CourseAdminID, p_LocationID, p_CEUs, p_CourseName, p_CourseIDNumber, p_CourseDesc, p_MaxAttendees, p_MinNumberQuestions, p_MaxNumberQuestions, p_NumQuestionsToAsk, p_IsMultiSection, p_IsTestRequired, p_IsEvaluationRequired, p_PassCriteriaTypeID, p_PassCriteriaValue, p_RetirementDate, p_IsRetired, p_IsActive, p_CourseStartDate, p_CourseEndDate, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_Update//
CREATE PROCEDURE EvroLorMLMS_Courses_Update(
    IN p_CourseID INT,
    IN p_ModuleID INT,
    IN p_CourseTypeID INT,
    IN p_EvaluationID INT,
    IN p_CourseAdminID INT,
    IN p_LocationID INT,
    IN p_CEUs FLOAT,
    IN p_CourseName VARCHAR(255),
    IN p_CourseIDNumber VARCHAR(255),
    IN p_CourseDesc TEXT,
    IN p_MaxAttendees INT,
    IN p_MinNumberQuestions INT,
    IN p_MaxNumberQuestions INT,
    IN p_NumQuestionsToAsk INT,
    IN p_IsMultiSection TINYINT(1),
    IN p_IsTestRequired TINYINT(1),
    IN p_IsEvaluationRequired TINYINT(1),
    IN p_PassCriteriaTypeID INT,
    IN p_PassCriteriaValue INT,
    IN p_RetirementDate VARCHAR(50),
    IN p_IsRetired TINYINT(1),
    IN p_IsActive TINYINT(1),
    IN p_CourseStartDate VARCHAR(50),
    IN p_CourseEndDate VARCHAR(50),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_Courses SET
        _ModuleID = p_ModuleID,
        _CourseTypeID = p_CourseTypeID,
        _EvaluationID = p_EvaluationID,
        _CourseAdminID = p_CourseAdminID,
        _LocationID = p_LocationID,
        CEUs = p_CEUs,
        CourseName = p_CourseName,
        CourseIDNumber = p_CourseIDNumber,
        CourseDesc = p_CourseDesc,
        MaxAttendees = p_MaxAttendees,
        MinNumberQuestions = p_MinNumberQuestions,
        MaxNumberQuestions = p_MaxNumberQuestions,
        NumQuestionsToAsk = p_NumQuestionsToAsk,
        IsMultiSection = p_IsMultiSection,
        IsTestRequired = p_IsTestRequired,
        IsEvaluationRequired = p_IsEvaluationRequired,
        _PassCriteriaTypeID = p_PassCriteriaTypeID,
        PassCriteriaValue = p_PassCriteriaValue,
        RetirementDate = p_RetirementDate,
        IsRetired = p_IsRetired,
        IsActive = p_IsActive,
        CourseStartDate = p_CourseStartDate,
        CourseEndDate = p_CourseEndDate,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE CourseID = p_CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_Delete//
CREATE PROCEDURE EvroLorMLMS_Courses_Delete(
    IN p_CourseID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_Courses WHERE CourseID = p_CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectByID//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectByID(
    IN p_CourseID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE CourseID = p_CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectALL//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_CourseTypeID//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_CourseTypeID(
    IN p_CourseTypeID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE _CourseTypeID = p_CourseTypeID
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_EvaluationID//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_EvaluationID(
    IN p_EvaluationID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE _EvaluationID = p_EvaluationID
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_LocationID//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_LocationID(
    IN p_LocationID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE _LocationID = p_LocationID
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_CourseAdminID//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_CourseAdminID(
    IN p_CourseAdminID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE _CourseAdminID = p_CourseAdminID
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_PassCriteriaTypeID//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_PassCriteriaTypeID(
    IN p_PassCriteriaTypeID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE _PassCriteriaTypeID = p_PassCriteriaTypeID
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_CourseIDNumber//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_CourseIDNumber(
    IN p_CourseIDNumber VARCHAR(255),
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE CourseIDNumber = p_CourseIDNumber
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_SelectBy_IsRetired//
CREATE PROCEDURE EvroLorMLMS_Courses_SelectBy_IsRetired(
    IN p_IsRetired TINYINT(1),
    IN p_ModuleID INT
)
BEGIN
    SELECT CourseID, _ModuleID, _CourseTypeID, _EvaluationID, _CourseAdminID, _LocationID, CEUs, CourseName, CourseIDNumber, CourseDesc, MaxAttendees, MinNumberQuestions, MaxNumberQuestions, NumQuestionsToAsk, IsMultiSection, IsTestRequired, IsEvaluationRequired, _PassCriteriaTypeID, PassCriteriaValue, RetirementDate, IsRetired, IsActive, CourseStartDate, CourseEndDate, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Courses
    WHERE COALESCE(IsRetired, 0) = p_IsRetired
      AND _ModuleID = p_ModuleID
    ORDER BY CourseID;
END//

-- Enrolment counts of one course (one row for an existing course).
-- CompletedCourseCount counts enrolments whose course content is signed off.
-- MaxAttendees 0 means unlimited; SeatsAvailableCount is then 0 too.
DROP PROCEDURE IF EXISTS EvroLorMLMS_Courses_GetCourseStudentCounts//
CREATE PROCEDURE EvroLorMLMS_Courses_GetCourseStudentCounts(
    IN p_CourseID INT
)
BEGIN
    -- One row always, with zero counts for a course that has no students or does not exist yet.
    SELECT p_CourseID AS CourseID,
           COUNT(cs.CourseStudentID) AS RegisteredCount,
           COALESCE(SUM(cs.IsSignedCompleted = 1), 0) AS CompletedCourseCount,
           COALESCE(SUM(cs.IsTestCompleted = 1), 0) AS CompletedTestCount,
           COALESCE(SUM(cs.IsTestCompleted = 1 AND cs.HasPassed = 1), 0) AS PassedTestCount,
           COALESCE(SUM(cs.IsTestCompleted = 1 AND COALESCE(cs.HasPassed, 0) = 0), 0) AS FailedTestCount,
           COALESCE(SUM(cs.IsEvalCompleted = 1), 0) AS EvaluationCompletedCount,
           COALESCE(MAX(c.MaxAttendees), 0) AS MaxAttendees,
           CASE WHEN COALESCE(MAX(c.MaxAttendees), 0) > 0
                THEN GREATEST(MAX(c.MaxAttendees) - COUNT(cs.CourseStudentID), 0)
                ELSE 0 END AS SeatsAvailableCount
    FROM (SELECT p_CourseID AS CourseID) x
    LEFT JOIN EvroLorMLMS_Courses c ON c.CourseID = x.CourseID
    LEFT JOIN EvroLorMLMS_CourseStudents cs ON cs._CourseID = x.CourseID;
END//

-- ================================================================ EvalQuestions

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_Insert//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_Insert(
    IN p_EvaluationID INT,
    IN p_EvalQuestionNumber INT,
    IN p_EvalQuestionText TEXT,
    IN p_DisplayOrder INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_EvalQuestions (_EvaluationID, EvalQuestionNumber, EvalQuestionText, DisplayOrder, CreatedByUser, CreatedDate)
    VALUES (p_EvaluationID, p_EvalQuestionNumber, p_EvalQuestionText, p_DisplayOrder, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_Update//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_Update(
    IN p_EvaluationQuestionID INT,
    IN p_EvaluationID INT,
    IN p_EvalQuestionNumber INT,
    IN p_EvalQuestionText TEXT,
    IN p_DisplayOrder INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_EvalQuestions SET
        _EvaluationID = p_EvaluationID,
        EvalQuestionNumber = p_EvalQuestionNumber,
        EvalQuestionText = p_EvalQuestionText,
        DisplayOrder = p_DisplayOrder,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE EvaluationQuestionID = p_EvaluationQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_Delete//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_Delete(
    IN p_EvaluationQuestionID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_EvalQuestions WHERE EvaluationQuestionID = p_EvaluationQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_SelectByID//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_SelectByID(
    IN p_EvaluationQuestionID INT
)
BEGIN
    SELECT EvaluationQuestionID, _EvaluationID, EvalQuestionNumber, EvalQuestionText, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_EvalQuestions
    WHERE EvaluationQuestionID = p_EvaluationQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_SelectALL//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_SelectALL()
BEGIN
    SELECT EvaluationQuestionID, _EvaluationID, EvalQuestionNumber, EvalQuestionText, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_EvalQuestions
    ORDER BY EvaluationQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_SelectBy_EvaluationID//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_SelectBy_EvaluationID(
    IN p_EvaluationID INT
)
BEGIN
    SELECT EvaluationQuestionID, _EvaluationID, EvalQuestionNumber, EvalQuestionText, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_EvalQuestions
    WHERE _EvaluationID = p_EvaluationID
    ORDER BY EvalQuestionNumber, EvaluationQuestionID;
END//

-- Deletes an evaluation question together with the student answers given to it.
DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalQuestions_DeleteComplete//
CREATE PROCEDURE EvroLorMLMS_EvalQuestions_DeleteComplete(
    IN p_EvaluationQuestionID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_StudentCourseEvalAnswers WHERE _EvaluationQuestionID = p_EvaluationQuestionID;
    DELETE FROM EvroLorMLMS_EvalQuestions WHERE EvaluationQuestionID = p_EvaluationQuestionID;
END//

-- ================================================================ EvalScaleValues

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalScaleValues_Insert//
CREATE PROCEDURE EvroLorMLMS_EvalScaleValues_Insert(
    IN p_EvaluationID INT,
    IN p_ScaleDisplay VARCHAR(255),
    IN p_ScaleValue INT,
    IN p_DisplayOrder INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_EvalScaleValues (_EvaluationID, ScaleDisplay, ScaleValue, DisplayOrder, CreatedByUser, CreatedDate)
    VALUES (p_EvaluationID, p_ScaleDisplay, p_ScaleValue, p_DisplayOrder, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalScaleValues_Update//
CREATE PROCEDURE EvroLorMLMS_EvalScaleValues_Update(
    IN p_EvaluationScaleID INT,
    IN p_EvaluationID INT,
    IN p_ScaleDisplay VARCHAR(255),
    IN p_ScaleValue INT,
    IN p_DisplayOrder INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_EvalScaleValues SET
        _EvaluationID = p_EvaluationID,
        ScaleDisplay = p_ScaleDisplay,
        ScaleValue = p_ScaleValue,
        DisplayOrder = p_DisplayOrder,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE EvaluationScaleID = p_EvaluationScaleID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalScaleValues_Delete//
CREATE PROCEDURE EvroLorMLMS_EvalScaleValues_Delete(
    IN p_EvaluationScaleID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_EvalScaleValues WHERE EvaluationScaleID = p_EvaluationScaleID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalScaleValues_SelectByID//
CREATE PROCEDURE EvroLorMLMS_EvalScaleValues_SelectByID(
    IN p_EvaluationScaleID INT
)
BEGIN
    SELECT EvaluationScaleID, _EvaluationID, ScaleDisplay, ScaleValue, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_EvalScaleValues
    WHERE EvaluationScaleID = p_EvaluationScaleID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalScaleValues_SelectALL//
CREATE PROCEDURE EvroLorMLMS_EvalScaleValues_SelectALL()
BEGIN
    SELECT EvaluationScaleID, _EvaluationID, ScaleDisplay, ScaleValue, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_EvalScaleValues
    ORDER BY EvaluationScaleID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_EvalScaleValues_SelectBy_EvaluationID//
CREATE PROCEDURE EvroLorMLMS_EvalScaleValues_SelectBy_EvaluationID(
    IN p_EvaluationID INT
)
BEGIN
    SELECT EvaluationScaleID, _EvaluationID, ScaleDisplay, ScaleValue, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_EvalScaleValues
    WHERE _EvaluationID = p_EvaluationID
    ORDER BY DisplayOrder, EvaluationScaleID;
END//

-- ================================================================ Evalutaions

DROP PROCEDURE IF EXISTS EvroLorMLMS_Evalutaions_Update//
CREATE PROCEDURE EvroLorMLMS_Evalutaions_Update(
    IN p_EvaluationID INT,
    IN p_ModuleID INT,
    IN p_EvalName VARCHAR(255),
    IN p_EvalDesc TEXT,
    IN p_IsDefault TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_Evaluations SET
        _ModuleID = p_ModuleID,
        EvalName = p_EvalName,
        EvalDesc = p_EvalDesc,
        IsDefault = p_IsDefault,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE EvaluationID = p_EvaluationID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Evalutaions_SelectByID//
CREATE PROCEDURE EvroLorMLMS_Evalutaions_SelectByID(
    IN p_EvaluationID INT
)
BEGIN
    SELECT EvaluationID, _ModuleID, EvalName, EvalDesc, IsDefault, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Evaluations
    WHERE EvaluationID = p_EvaluationID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Evalutaions_SelectALL//
CREATE PROCEDURE EvroLorMLMS_Evalutaions_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT EvaluationID, _ModuleID, EvalName, EvalDesc, IsDefault, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Evaluations
    WHERE _ModuleID = p_ModuleID
    ORDER BY EvaluationID;
END//

-- The evaluation procedures are spelled "Evalutaions", as the code calls them.
-- Insert also gives the new evaluation its answer scale (no screen creates one).
DROP PROCEDURE IF EXISTS EvroLorMLMS_Evalutaions_Insert//
CREATE PROCEDURE EvroLorMLMS_Evalutaions_Insert(
    IN p_ModuleID INT,
    IN p_EvalName VARCHAR(255),
    IN p_EvalDesc TEXT,
    IN p_IsDefault TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    DECLARE v_EvaluationID INT;
    INSERT INTO EvroLorMLMS_Evaluations (_ModuleID, EvalName, EvalDesc, IsDefault, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_EvalName, p_EvalDesc, p_IsDefault, p_CreatedByUser, p_CreatedDate);
    SET v_EvaluationID = LAST_INSERT_ID();
    INSERT INTO EvroLorMLMS_EvalScaleValues (_EvaluationID, ScaleDisplay, ScaleValue, DisplayOrder, CreatedByUser, CreatedDate)
    VALUES
        (v_EvaluationID, 'Poor', 1, 1, p_CreatedByUser, p_CreatedDate),
        (v_EvaluationID, 'Fair', 2, 2, p_CreatedByUser, p_CreatedDate),
        (v_EvaluationID, 'Good', 3, 3, p_CreatedByUser, p_CreatedDate),
        (v_EvaluationID, 'Very Good', 4, 4, p_CreatedByUser, p_CreatedDate),
        (v_EvaluationID, 'Excellent', 5, 5, p_CreatedByUser, p_CreatedDate);
    -- the scale rows moved LAST_INSERT_ID; set it back to the evaluation and return it
    SELECT LAST_INSERT_ID(v_EvaluationID);
END//

-- Deletes an evaluation with its questions, its scale values and the student answers to them.
DROP PROCEDURE IF EXISTS EvroLorMLMS_Evalutaions_Delete//
CREATE PROCEDURE EvroLorMLMS_Evalutaions_Delete(
    IN p_EvaluationID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_StudentCourseEvalAnswers
    WHERE _EvaluationQuestionID IN (SELECT EvaluationQuestionID FROM EvroLorMLMS_EvalQuestions WHERE _EvaluationID = p_EvaluationID)
       OR _EvaluationScaleID IN (SELECT EvaluationScaleID FROM EvroLorMLMS_EvalScaleValues WHERE _EvaluationID = p_EvaluationID);
    DELETE FROM EvroLorMLMS_EvalQuestions WHERE _EvaluationID = p_EvaluationID;
    DELETE FROM EvroLorMLMS_EvalScaleValues WHERE _EvaluationID = p_EvaluationID;
    DELETE FROM EvroLorMLMS_Evaluations WHERE EvaluationID = p_EvaluationID;
END//

-- The module's default evaluation; if none is flagged default, its first evaluation.
DROP PROCEDURE IF EXISTS EvroLorMLMS_Evalutaions_SelectDefault//
CREATE PROCEDURE EvroLorMLMS_Evalutaions_SelectDefault(
    IN p_ModuleID INT
)
BEGIN
    SELECT EvaluationID, _ModuleID, EvalName, EvalDesc, IsDefault, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Evaluations
    WHERE _ModuleID = p_ModuleID
    ORDER BY COALESCE(IsDefault, 0) DESC, EvaluationID
    LIMIT 1;
END//

-- ================================================================ Facilities

DROP PROCEDURE IF EXISTS EvroLorMLMS_Facilities_Insert//
CREATE PROCEDURE EvroLorMLMS_Facilities_Insert(
    IN p_ModuleID INT,
    IN p_FacilityTypeID INT,
    IN p_FacilityName VARCHAR(255),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_Facilities (_ModuleID, _FacilityTypeID, FacilityName, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_FacilityTypeID, p_FacilityName, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Facilities_Update//
CREATE PROCEDURE EvroLorMLMS_Facilities_Update(
    IN p_FacilityID INT,
    IN p_ModuleID INT,
    IN p_FacilityTypeID INT,
    IN p_FacilityName VARCHAR(255),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_Facilities SET
        _ModuleID = p_ModuleID,
        _FacilityTypeID = p_FacilityTypeID,
        FacilityName = p_FacilityName,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE FacilityID = p_FacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Facilities_SelectByID//
CREATE PROCEDURE EvroLorMLMS_Facilities_SelectByID(
    IN p_FacilityID INT
)
BEGIN
    SELECT FacilityID, _ModuleID, _FacilityTypeID, FacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Facilities
    WHERE FacilityID = p_FacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Facilities_SelectALL//
CREATE PROCEDURE EvroLorMLMS_Facilities_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT FacilityID, _ModuleID, _FacilityTypeID, FacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Facilities
    WHERE _ModuleID = p_ModuleID
    ORDER BY FacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Facilities_SelectBy_FacilityTypeID//
CREATE PROCEDURE EvroLorMLMS_Facilities_SelectBy_FacilityTypeID(
    IN p_FacilityTypeID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT FacilityID, _ModuleID, _FacilityTypeID, FacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Facilities
    WHERE _FacilityTypeID = p_FacilityTypeID
      AND _ModuleID = p_ModuleID
    ORDER BY FacilityID;
END//

-- Refuses to delete a facility that students still point at (the screen reports the error).
DROP PROCEDURE IF EXISTS EvroLorMLMS_Facilities_Delete//
CREATE PROCEDURE EvroLorMLMS_Facilities_Delete(
    IN p_FacilityID INT
)
BEGIN
    IF EXISTS (SELECT 1 FROM EvroLorMLMS_Students WHERE _FacilityID = p_FacilityID) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'The facility is assigned to one or more students.';
    END IF;
    DELETE FROM EvroLorMLMS_Facilities WHERE FacilityID = p_FacilityID;
END//

-- ================================================================ FacilityTypes

DROP PROCEDURE IF EXISTS EvroLorMLMS_FacilityTypes_Insert//
CREATE PROCEDURE EvroLorMLMS_FacilityTypes_Insert(
    IN p_ModuleID INT,
    IN p_FacilityType VARCHAR(255),
    IN p_IsAffiliate TINYINT(1),
    IN p_IsOther TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_FacilityTypes (_ModuleID, FacilityType, IsAffiliate, IsOther, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_FacilityType, p_IsAffiliate, p_IsOther, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_FacilityTypes_Update//
CREATE PROCEDURE EvroLorMLMS_FacilityTypes_Update(
    IN p_FacilityTypeID INT,
    IN p_ModuleID INT,
    IN p_FacilityType VARCHAR(255),
    IN p_IsAffiliate TINYINT(1),
    IN p_IsOther TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_FacilityTypes SET
        _ModuleID = p_ModuleID,
        FacilityType = p_FacilityType,
        IsAffiliate = p_IsAffiliate,
        IsOther = p_IsOther,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE FacilityTypeID = p_FacilityTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_FacilityTypes_Delete//
CREATE PROCEDURE EvroLorMLMS_FacilityTypes_Delete(
    IN p_FacilityTypeID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_FacilityTypes WHERE FacilityTypeID = p_FacilityTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_FacilityTypes_SelectByID//
CREATE PROCEDURE EvroLorMLMS_FacilityTypes_SelectByID(
    IN p_FacilityTypeID INT
)
BEGIN
    SELECT FacilityTypeID, _ModuleID, FacilityType, IsAffiliate, IsOther, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_FacilityTypes
    WHERE FacilityTypeID = p_FacilityTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_FacilityTypes_SelectALL//
CREATE PROCEDURE EvroLorMLMS_FacilityTypes_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT FacilityTypeID, _ModuleID, FacilityType, IsAffiliate, IsOther, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_FacilityTypes
    WHERE _ModuleID = p_ModuleID
    ORDER BY FacilityTypeID;
END//

-- Seeds a module's facility types once: Primary (no flag), Affiliate (IsAffiliate), Other (IsOther).
DROP PROCEDURE IF EXISTS EvroLorMLMS_FacilityTypes_Init//
CREATE PROCEDURE EvroLorMLMS_FacilityTypes_Init(
    IN p_ModuleID INT
)
BEGIN
    DECLARE v_Now VARCHAR(50) DEFAULT DATE_FORMAT(NOW(), '%c/%e/%Y %l:%i:%s %p');
    IF NOT EXISTS (SELECT 1 FROM EvroLorMLMS_FacilityTypes WHERE _ModuleID = p_ModuleID) THEN
        INSERT INTO EvroLorMLMS_FacilityTypes (_ModuleID, FacilityType, IsAffiliate, IsOther, CreatedByUser, CreatedDate)
        VALUES
            (p_ModuleID, 'Primary', 0, 0, NULL, v_Now),
            (p_ModuleID, 'Affiliate', 1, 0, NULL, v_Now),
            (p_ModuleID, 'Other', 0, 1, NULL, v_Now);
    END IF;
END//

-- ================================================================ Locations

DROP PROCEDURE IF EXISTS EvroLorMLMS_Locations_Insert//
CREATE PROCEDURE EvroLorMLMS_Locations_Insert(
    IN p_ModuleID INT,
    IN p_IsEnabled TINYINT(1),
    IN p_LocationName VARCHAR(255),
    IN p_LocationDesc TEXT,
    IN p_ContactPerson VARCHAR(255),
    IN p_Address1 VARCHAR(255),
    IN p_Address2 VARCHAR(255),
    IN p_City VARCHAR(255),
    IN p_State VARCHAR(255),
    IN p_PostalCode VARCHAR(255),
    IN p_Country VARCHAR(255),
    IN p_Phone1 VARCHAR(255),
    IN p_Phone2 VARCHAR(255),
    IN p_URL VARCHAR(2000),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_Locations (_ModuleID, IsEnabled, LocationName, LocationDesc, ContactPerson, Address1, Address2, City, State, PostalCode, Country, Phone1, Phone2, URL, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_IsEnabled, p_LocationName, p_LocationDesc, p_ContactPerson, p_Address1, p_Address2, p_City, p_State, p_PostalCode, p_Country, p_Phone1, p_Phone2, p_URL, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Locations_Update//
CREATE PROCEDURE EvroLorMLMS_Locations_Update(
    IN p_LocationID INT,
    IN p_ModuleID INT,
    IN p_IsEnabled TINYINT(1),
    IN p_LocationName VARCHAR(255),
    IN p_LocationDesc TEXT,
    IN p_ContactPerson VARCHAR(255),
    IN p_Address1 VARCHAR(255),
    IN p_Address2 VARCHAR(255),
    IN p_City VARCHAR(255),
    IN p_State VARCHAR(255),
    IN p_PostalCode VARCHAR(255),
    IN p_Country VARCHAR(255),
    IN p_Phone1 VARCHAR(255),
    IN p_Phone2 VARCHAR(255),
    IN p_URL VARCHAR(2000),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_Locations SET
        _ModuleID = p_ModuleID,
        IsEnabled = p_IsEnabled,
        LocationName = p_LocationName,
        LocationDesc = p_LocationDesc,
        ContactPerson = p_ContactPerson,
        Address1 = p_Address1,
        Address2 = p_Address2,
        City = p_City,
        State = p_State,
        PostalCode = p_PostalCode,
        Country = p_Country,
        Phone1 = p_Phone1,
        Phone2 = p_Phone2,
        URL = p_URL,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE LocationID = p_LocationID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Locations_Delete//
CREATE PROCEDURE EvroLorMLMS_Locations_Delete(
    IN p_LocationID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_Locations WHERE LocationID = p_LocationID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Locations_SelectByID//
CREATE PROCEDURE EvroLorMLMS_Locations_SelectByID(
    IN p_LocationID INT
)
BEGIN
    SELECT LocationID, _ModuleID, IsEnabled, LocationName, LocationDesc, ContactPerson, Address1, Address2, City, State, PostalCode, Country, Phone1, Phone2, URL, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Locations
    WHERE LocationID = p_LocationID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Locations_SelectALL//
CREATE PROCEDURE EvroLorMLMS_Locations_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT LocationID, _ModuleID, IsEnabled, LocationName, LocationDesc, ContactPerson, Address1, Address2, City, State, PostalCode, Country, Phone1, Phone2, URL, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Locations
    WHERE _ModuleID = p_ModuleID
    ORDER BY LocationID;
END//

-- Seeds a module's locations once.
DROP PROCEDURE IF EXISTS EvroLorMLMS_Locations_Init//
CREATE PROCEDURE EvroLorMLMS_Locations_Init(
    IN p_ModuleID INT,
    IN p_UserID INT
)
BEGIN
    DECLARE v_Now VARCHAR(50) DEFAULT DATE_FORMAT(NOW(), '%c/%e/%Y %l:%i:%s %p');
    IF NOT EXISTS (SELECT 1 FROM EvroLorMLMS_Locations WHERE _ModuleID = p_ModuleID) THEN
        INSERT INTO EvroLorMLMS_Locations (_ModuleID, IsEnabled, LocationName, LocationDesc, CreatedByUser, CreatedDate)
        VALUES (p_ModuleID, 1, 'Online', 'Course taken online on this web site', NULLIF(p_UserID, -1), v_Now);
    END IF;
END//

-- ================================================================ OtherFacilities

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_Insert//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_Insert(
    IN p_FacilityTypeID INT,
    IN p_StudentID INT,
    IN p_OtherFacilityName VARCHAR(255),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_OtherFacilities (_FacilityTypeID, _StudentID, OtherFacilityName, CreatedByUser, CreatedDate)
    VALUES (p_FacilityTypeID, p_StudentID, p_OtherFacilityName, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_Update//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_Update(
    IN p_OtherFacilityID INT,
    IN p_FacilityTypeID INT,
    IN p_StudentID INT,
    IN p_OtherFacilityName VARCHAR(255),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_OtherFacilities SET
        _FacilityTypeID = p_FacilityTypeID,
        _StudentID = p_StudentID,
        OtherFacilityName = p_OtherFacilityName,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE OtherFacilityID = p_OtherFacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_Delete//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_Delete(
    IN p_OtherFacilityID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_OtherFacilities WHERE OtherFacilityID = p_OtherFacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_SelectByID//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_SelectByID(
    IN p_OtherFacilityID INT
)
BEGIN
    SELECT OtherFacilityID, _FacilityTypeID, _StudentID, OtherFacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_OtherFacilities
    WHERE OtherFacilityID = p_OtherFacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_SelectALL//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_SelectALL()
BEGIN
    SELECT OtherFacilityID, _FacilityTypeID, _StudentID, OtherFacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_OtherFacilities
    ORDER BY OtherFacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_SelectBy_FacilityTypeID//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_SelectBy_FacilityTypeID(
    IN p_FacilityTypeID INT
)
BEGIN
    SELECT OtherFacilityID, _FacilityTypeID, _StudentID, OtherFacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_OtherFacilities
    WHERE _FacilityTypeID = p_FacilityTypeID
    ORDER BY OtherFacilityID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_OtherFacilities_SelectBy_StudentID//
CREATE PROCEDURE EvroLorMLMS_OtherFacilities_SelectBy_StudentID(
    IN p_StudentID INT
)
BEGIN
    SELECT OtherFacilityID, _FacilityTypeID, _StudentID, OtherFacilityName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_OtherFacilities
    WHERE _StudentID = p_StudentID
    ORDER BY OtherFacilityID;
END//

-- ================================================================ PassCriteriaTypes

DROP PROCEDURE IF EXISTS EvroLorMLMS_PassCriteriaTypes_Insert//
CREATE PROCEDURE EvroLorMLMS_PassCriteriaTypes_Insert(
    IN p_ModuleID INT,
    IN p_CriteriaName VARCHAR(255),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_PassCriteriaTypes (_ModuleID, CriteriaName, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_CriteriaName, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_PassCriteriaTypes_Update//
CREATE PROCEDURE EvroLorMLMS_PassCriteriaTypes_Update(
    IN p_PassCriteriaTypeID INT,
    IN p_ModuleID INT,
    IN p_CriteriaName VARCHAR(255),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_PassCriteriaTypes SET
        _ModuleID = p_ModuleID,
        CriteriaName = p_CriteriaName,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE PassCriteriaTypeID = p_PassCriteriaTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_PassCriteriaTypes_Delete//
CREATE PROCEDURE EvroLorMLMS_PassCriteriaTypes_Delete(
    IN p_PassCriteriaTypeID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_PassCriteriaTypes WHERE PassCriteriaTypeID = p_PassCriteriaTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_PassCriteriaTypes_SelectByID//
CREATE PROCEDURE EvroLorMLMS_PassCriteriaTypes_SelectByID(
    IN p_PassCriteriaTypeID INT
)
BEGIN
    SELECT PassCriteriaTypeID, _ModuleID, CriteriaName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_PassCriteriaTypes
    WHERE PassCriteriaTypeID = p_PassCriteriaTypeID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_PassCriteriaTypes_SelectALL//
CREATE PROCEDURE EvroLorMLMS_PassCriteriaTypes_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT PassCriteriaTypeID, _ModuleID, CriteriaName, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_PassCriteriaTypes
    WHERE _ModuleID = p_ModuleID
    ORDER BY PassCriteriaTypeID;
END//

-- Seeds a module's pass criteria once. The grading code (StudentTest.ascx.vb) treats
-- _PassCriteriaTypeID = 1 as "percentage" and any other as "number correct", so the
-- percentage row is inserted first (it gets ID 1 for the first module seeded).
DROP PROCEDURE IF EXISTS EvroLorMLMS_PassCriteriaTypes_Init//
CREATE PROCEDURE EvroLorMLMS_PassCriteriaTypes_Init(
    IN p_ModuleID INT,
    IN p_UserID INT
)
BEGIN
    DECLARE v_Now VARCHAR(50) DEFAULT DATE_FORMAT(NOW(), '%c/%e/%Y %l:%i:%s %p');
    IF NOT EXISTS (SELECT 1 FROM EvroLorMLMS_PassCriteriaTypes WHERE _ModuleID = p_ModuleID) THEN
        INSERT INTO EvroLorMLMS_PassCriteriaTypes (_ModuleID, CriteriaName, CreatedByUser, CreatedDate)
        VALUES (p_ModuleID, 'Percentage Correct', NULLIF(p_UserID, -1), v_Now);
        INSERT INTO EvroLorMLMS_PassCriteriaTypes (_ModuleID, CriteriaName, CreatedByUser, CreatedDate)
        VALUES (p_ModuleID, 'Number Correct', NULLIF(p_UserID, -1), v_Now);
    END IF;
END//

-- ================================================================ Professions

DROP PROCEDURE IF EXISTS EvroLorMLMS_Professions_Insert//
CREATE PROCEDURE EvroLorMLMS_Professions_Insert(
    IN p_ModuleID INT,
    IN p_ProfessionName VARCHAR(255),
    IN p_ProfessionDesc TEXT,
    IN p_IsEligibleForCEUs TINYINT(1),
    IN p_IsMisc1Required TINYINT(1),
    IN p_IsMisc2Required TINYINT(1),
    IN p_IsMisc3Required TINYINT(1),
    IN p_IsMisc4Required TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_Professions (_ModuleID, ProfessionName, ProfessionDesc, IsEligibleForCEUs, IsMisc1Required, IsMisc2Required, IsMisc3Required, IsMisc4Required, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_ProfessionName, p_ProfessionDesc, p_IsEligibleForCEUs, p_IsMisc1Required, p_IsMisc2Required, p_IsMisc3Required, p_IsMisc4Required, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Professions_Update//
CREATE PROCEDURE EvroLorMLMS_Professions_Update(
    IN p_ProfessionID INT,
    IN p_ModuleID INT,
    IN p_ProfessionName VARCHAR(255),
    IN p_ProfessionDesc TEXT,
    IN p_IsEligibleForCEUs TINYINT(1),
    IN p_IsMisc1Required TINYINT(1),
    IN p_IsMisc2Required TINYINT(1),
    IN p_IsMisc3Required TINYINT(1),
    IN p_IsMisc4Required TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_Professions SET
        _ModuleID = p_ModuleID,
        ProfessionName = p_ProfessionName,
        ProfessionDesc = p_ProfessionDesc,
        IsEligibleForCEUs = p_IsEligibleForCEUs,
        IsMisc1Required = p_IsMisc1Required,
        IsMisc2Required = p_IsMisc2Required,
        IsMisc3Required = p_IsMisc3Required,
        IsMisc4Required = p_IsMisc4Required,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE ProfessionID = p_ProfessionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Professions_SelectByID//
CREATE PROCEDURE EvroLorMLMS_Professions_SelectByID(
    IN p_ProfessionID INT
)
BEGIN
    SELECT ProfessionID, _ModuleID, ProfessionName, ProfessionDesc, IsEligibleForCEUs, IsMisc1Required, IsMisc2Required, IsMisc3Required, IsMisc4Required, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Professions
    WHERE ProfessionID = p_ProfessionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Professions_SelectALL//
CREATE PROCEDURE EvroLorMLMS_Professions_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT ProfessionID, _ModuleID, ProfessionName, ProfessionDesc, IsEligibleForCEUs, IsMisc1Required, IsMisc2Required, IsMisc3Required, IsMisc4Required, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Professions
    WHERE _ModuleID = p_ModuleID
    ORDER BY ProfessionID;
END//

-- Refuses to delete a profession that students still point at (the screen reports the error).
DROP PROCEDURE IF EXISTS EvroLorMLMS_Professions_Delete//
CREATE PROCEDURE EvroLorMLMS_Professions_Delete(
    IN p_ProfessionID INT
)
BEGIN
    IF EXISTS (SELECT 1 FROM EvroLorMLMS_Students WHERE _ProfessionID = p_ProfessionID) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'The profession is assigned to one or more students.';
    END IF;
    DELETE FROM EvroLorMLMS_Professions WHERE ProfessionID = p_ProfessionID;
END//

-- ================================================================ StudentCourseEvalAnswers

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_Insert//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_Insert(
    IN p_CourseStudentID INT,
    IN p_EvaluationQuestionID INT,
    IN p_EvaluationScaleID INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_StudentCourseEvalAnswers (_CourseStudentID, _EvaluationQuestionID, _EvaluationScaleID, CreatedByUser, CreatedDate)
    VALUES (p_CourseStudentID, p_EvaluationQuestionID, p_EvaluationScaleID, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_Update//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_Update(
    IN p_StudentClassEvalAnswerID INT,
    IN p_CourseStudentID INT,
    IN p_EvaluationQuestionID INT,
    IN p_EvaluationScaleID INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_StudentCourseEvalAnswers SET
        _CourseStudentID = p_CourseStudentID,
        _EvaluationQuestionID = p_EvaluationQuestionID,
        _EvaluationScaleID = p_EvaluationScaleID,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE StudentClassEvalAnswerID = p_StudentClassEvalAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_Delete//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_Delete(
    IN p_StudentClassEvalAnswerID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_StudentCourseEvalAnswers WHERE StudentClassEvalAnswerID = p_StudentClassEvalAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_SelectByID//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_SelectByID(
    IN p_StudentClassEvalAnswerID INT
)
BEGIN
    SELECT StudentClassEvalAnswerID, _CourseStudentID, _EvaluationQuestionID, _EvaluationScaleID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvalAnswers
    WHERE StudentClassEvalAnswerID = p_StudentClassEvalAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_SelectALL//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_SelectALL()
BEGIN
    SELECT StudentClassEvalAnswerID, _CourseStudentID, _EvaluationQuestionID, _EvaluationScaleID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvalAnswers
    ORDER BY StudentClassEvalAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_CourseStudentID//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_CourseStudentID(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT StudentClassEvalAnswerID, _CourseStudentID, _EvaluationQuestionID, _EvaluationScaleID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvalAnswers
    WHERE _CourseStudentID = p_CourseStudentID
    ORDER BY StudentClassEvalAnswerID;
END//

-- The code calls EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationQuestionID (66 characters);
-- MariaDB names hold at most 64, so it is created under its first 64 characters.
DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationQuestion//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationQuestion(
    IN p_EvaluationQuestionID INT
)
BEGIN
    SELECT StudentClassEvalAnswerID, _CourseStudentID, _EvaluationQuestionID, _EvaluationScaleID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvalAnswers
    WHERE _EvaluationQuestionID = p_EvaluationQuestionID
    ORDER BY StudentClassEvalAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationScaleID//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvalAnswers_SelectBy_EvaluationScaleID(
    IN p_EvaluationScaleID INT
)
BEGIN
    SELECT StudentClassEvalAnswerID, _CourseStudentID, _EvaluationQuestionID, _EvaluationScaleID, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvalAnswers
    WHERE _EvaluationScaleID = p_EvaluationScaleID
    ORDER BY StudentClassEvalAnswerID;
END//

-- ================================================================ StudentCourseEvals

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvals_Insert//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvals_Insert(
    IN p_CourseStudentID INT,
    IN p_IsCompleted TINYINT(1),
    IN p_DateStarted VARCHAR(50),
    IN p_DateCompleted VARCHAR(50),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_StudentCourseEvals (_CourseStudentID, IsCompleted, DateStarted, DateCompleted, CreatedByUser, CreatedDate)
    VALUES (p_CourseStudentID, p_IsCompleted, p_DateStarted, p_DateCompleted, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvals_Update//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvals_Update(
    IN p_StudenCourseEvalID INT,
    IN p_CourseStudentID INT,
    IN p_IsCompleted TINYINT(1),
    IN p_DateStarted VARCHAR(50),
    IN p_DateCompleted VARCHAR(50),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_StudentCourseEvals SET
        _CourseStudentID = p_CourseStudentID,
        IsCompleted = p_IsCompleted,
        DateStarted = p_DateStarted,
        DateCompleted = p_DateCompleted,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE StudenCourseEvalID = p_StudenCourseEvalID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvals_Delete//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvals_Delete(
    IN p_StudenCourseEvalID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_StudentCourseEvals WHERE StudenCourseEvalID = p_StudenCourseEvalID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvals_SelectByID//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvals_SelectByID(
    IN p_StudenCourseEvalID INT
)
BEGIN
    SELECT StudenCourseEvalID, _CourseStudentID, IsCompleted, DateStarted, DateCompleted, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvals
    WHERE StudenCourseEvalID = p_StudenCourseEvalID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvals_SelectALL//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvals_SelectALL()
BEGIN
    SELECT StudenCourseEvalID, _CourseStudentID, IsCompleted, DateStarted, DateCompleted, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvals
    ORDER BY StudenCourseEvalID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentCourseEvals_SelectBy_CourseStudentID//
CREATE PROCEDURE EvroLorMLMS_StudentCourseEvals_SelectBy_CourseStudentID(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT StudenCourseEvalID, _CourseStudentID, IsCompleted, DateStarted, DateCompleted, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentCourseEvals
    WHERE _CourseStudentID = p_CourseStudentID
    ORDER BY StudenCourseEvalID;
END//

-- ================================================================ StudentTestAnswers

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_Insert//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_Insert(
    IN p_CourseStudentID INT,
    IN p_TestAnswerID INT,
    IN p_IsCorrectAnswer TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_StudentTestAnswers (_CourseStudentID, _TestAnswerID, IsCorrectAnswer, CreatedByUser, CreatedDate)
    VALUES (p_CourseStudentID, p_TestAnswerID, p_IsCorrectAnswer, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_Update//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_Update(
    IN p_StudentAnswerID INT,
    IN p_CourseStudentID INT,
    IN p_TestAnswerID INT,
    IN p_IsCorrectAnswer TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_StudentTestAnswers SET
        _CourseStudentID = p_CourseStudentID,
        _TestAnswerID = p_TestAnswerID,
        IsCorrectAnswer = p_IsCorrectAnswer,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE StudentAnswerID = p_StudentAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_Delete//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_Delete(
    IN p_StudentAnswerID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_StudentTestAnswers WHERE StudentAnswerID = p_StudentAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_SelectByID//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_SelectByID(
    IN p_StudentAnswerID INT
)
BEGIN
    SELECT StudentAnswerID, _CourseStudentID, _TestAnswerID, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentTestAnswers
    WHERE StudentAnswerID = p_StudentAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_SelectALL//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_SelectALL()
BEGIN
    SELECT StudentAnswerID, _CourseStudentID, _TestAnswerID, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentTestAnswers
    ORDER BY StudentAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_SelectBy_CourseStudentID//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_SelectBy_CourseStudentID(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT StudentAnswerID, _CourseStudentID, _TestAnswerID, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentTestAnswers
    WHERE _CourseStudentID = p_CourseStudentID
    ORDER BY StudentAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentTestAnswers_SelectBy_TestAnswerID//
CREATE PROCEDURE EvroLorMLMS_StudentTestAnswers_SelectBy_TestAnswerID(
    IN p_TestAnswerID INT
)
BEGIN
    SELECT StudentAnswerID, _CourseStudentID, _TestAnswerID, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_StudentTestAnswers
    WHERE _TestAnswerID = p_TestAnswerID
    ORDER BY StudentAnswerID;
END//

-- ================================================================ Students

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_Insert//
CREATE PROCEDURE EvroLorMLMS_Students_Insert(
    IN p_ModuleID INT,
    IN p_UserID INT,
    IN p_FacilityID INT,
    IN p_ProfessionID INT,
    IN p_Address1 VARCHAR(255),
    IN p_Address2 VARCHAR(255),
    IN p_City VARCHAR(255),
    IN p_State VARCHAR(255),
    IN p_Country VARCHAR(255),
    IN p_Zip VARCHAR(255),
    IN p_Phone VARCHAR(255),
    IN p_Misc1 VARCHAR(255),
    IN p_Misc2 VARCHAR(255),
    IN p_Misc3 VARCHAR(255),
    IN p_Misc4 VARCHAR(255),
    IN p_IsActive TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_Students (_ModuleID, _UserID, _FacilityID, _ProfessionID, Address1, Address2, City, State, Country, Zip, Phone, Misc1, Misc2, Misc3, Misc4, IsActive, CreatedByUser, CreatedDate)
    VALUES (p_ModuleID, p_UserID, p_FacilityID, p_ProfessionID, p_Address1, p_Address2, p_City, p_State, p_Country, p_Zip, p_Phone, p_Misc1, p_Misc2, p_Misc3, p_Misc4, p_IsActive, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_Update//
CREATE PROCEDURE EvroLorMLMS_Students_Update(
    IN p_StudentID INT,
    IN p_ModuleID INT,
    IN p_UserID INT,
    IN p_FacilityID INT,
    IN p_ProfessionID INT,
    IN p_Address1 VARCHAR(255),
    IN p_Address2 VARCHAR(255),
    IN p_City VARCHAR(255),
    IN p_State VARCHAR(255),
    IN p_Country VARCHAR(255),
    IN p_Zip VARCHAR(255),
    IN p_Phone VARCHAR(255),
    IN p_Misc1 VARCHAR(255),
    IN p_Misc2 VARCHAR(255),
    IN p_Misc3 VARCHAR(255),
    IN p_Misc4 VARCHAR(255),
    IN p_IsActive TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_Students SET
        _ModuleID = p_ModuleID,
        _UserID = p_UserID,
        _FacilityID = p_FacilityID,
        _ProfessionID = p_ProfessionID,
        Address1 = p_Address1,
        Address2 = p_Address2,
        City = p_City,
        State = p_State,
        Country = p_Country,
        Zip = p_Zip,
        Phone = p_Phone,
        Misc1 = p_Misc1,
        Misc2 = p_Misc2,
        Misc3 = p_Misc3,
        Misc4 = p_Misc4,
        IsActive = p_IsActive,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE StudentID = p_StudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_Delete//
CREATE PROCEDURE EvroLorMLMS_Students_Delete(
    IN p_StudentID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_Students WHERE StudentID = p_StudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_SelectByID//
CREATE PROCEDURE EvroLorMLMS_Students_SelectByID(
    IN p_StudentID INT
)
BEGIN
    SELECT StudentID, _ModuleID, _UserID, _FacilityID, _ProfessionID, Address1, Address2, City, State, Country, Zip, Phone, Misc1, Misc2, Misc3, Misc4, IsActive, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Students
    WHERE StudentID = p_StudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_SelectALL//
CREATE PROCEDURE EvroLorMLMS_Students_SelectALL(
    IN p_ModuleID INT
)
BEGIN
    SELECT StudentID, _ModuleID, _UserID, _FacilityID, _ProfessionID, Address1, Address2, City, State, Country, Zip, Phone, Misc1, Misc2, Misc3, Misc4, IsActive, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Students
    WHERE _ModuleID = p_ModuleID
    ORDER BY StudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_SelectBy_UserID//
CREATE PROCEDURE EvroLorMLMS_Students_SelectBy_UserID(
    IN p_UserID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT StudentID, _ModuleID, _UserID, _FacilityID, _ProfessionID, Address1, Address2, City, State, Country, Zip, Phone, Misc1, Misc2, Misc3, Misc4, IsActive, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Students
    WHERE _UserID = p_UserID
      AND _ModuleID = p_ModuleID
    ORDER BY StudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_SelectBy_FacilityID//
CREATE PROCEDURE EvroLorMLMS_Students_SelectBy_FacilityID(
    IN p_FacilityID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT StudentID, _ModuleID, _UserID, _FacilityID, _ProfessionID, Address1, Address2, City, State, Country, Zip, Phone, Misc1, Misc2, Misc3, Misc4, IsActive, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Students
    WHERE _FacilityID = p_FacilityID
      AND _ModuleID = p_ModuleID
    ORDER BY StudentID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_Students_SelectBy_ProfessionID//
CREATE PROCEDURE EvroLorMLMS_Students_SelectBy_ProfessionID(
    IN p_ProfessionID INT,
    IN p_ModuleID INT
)
BEGIN
    SELECT StudentID, _ModuleID, _UserID, _FacilityID, _ProfessionID, Address1, Address2, City, State, Country, Zip, Phone, Misc1, Misc2, Misc3, Misc4, IsActive, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_Students
    WHERE _ProfessionID = p_ProfessionID
      AND _ModuleID = p_ModuleID
    ORDER BY StudentID;
END//

-- A student's facility type, keyed by StudentID. OtherFacilityName is the student's latest
-- "other facility" entry (newest CreatedDate, first entered among equal dates).
DROP PROCEDURE IF EXISTS EvroLorMLMS_StudentFacility_SelectByID//
CREATE PROCEDURE EvroLorMLMS_StudentFacility_SelectByID(
    IN p_StudentID INT
)
BEGIN
    SELECT ft.FacilityType AS FacilityType,
           COALESCE(ft.IsAffiliate, 0) AS IsAffiliate,
           COALESCE(ft.IsOther, 0) AS IsOther,
           (SELECT o.OtherFacilityName
            FROM EvroLorMLMS_OtherFacilities o
            WHERE o._StudentID = s.StudentID
            ORDER BY STR_TO_DATE(o.CreatedDate, '%c/%e/%Y %r') DESC, o.OtherFacilityID
            LIMIT 1) AS OtherFacilityName
    FROM EvroLorMLMS_Students s
    LEFT JOIN EvroLorMLMS_Facilities f ON f.FacilityID = s._FacilityID
    LEFT JOIN EvroLorMLMS_FacilityTypes ft ON ft.FacilityTypeID = f._FacilityTypeID
    WHERE s.StudentID = p_StudentID;
END//

-- ================================================================ TestAnswers

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestAnswers_Insert//
CREATE PROCEDURE EvroLorMLMS_TestAnswers_Insert(
    IN p_TestQuestionID INT,
    IN p_TestAnswerNumber INT,
    IN p_TestAnswerText TEXT,
    IN p_TestAnswerDesc TEXT,
    IN p_DisplayOrder INT,
    IN p_IsCorrectAnswer TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_TestAnswers (_TestQuestionID, TestAnswerNumber, TestAnswerText, TestAnswerDesc, DisplayOrder, IsCorrectAnswer, CreatedByUser, CreatedDate)
    VALUES (p_TestQuestionID, p_TestAnswerNumber, p_TestAnswerText, p_TestAnswerDesc, p_DisplayOrder, p_IsCorrectAnswer, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestAnswers_Update//
CREATE PROCEDURE EvroLorMLMS_TestAnswers_Update(
    IN p_TestAnswerID INT,
    IN p_TestQuestionID INT,
    IN p_TestAnswerNumber INT,
    IN p_TestAnswerText TEXT,
    IN p_TestAnswerDesc TEXT,
    IN p_DisplayOrder INT,
    IN p_IsCorrectAnswer TINYINT(1),
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_TestAnswers SET
        _TestQuestionID = p_TestQuestionID,
        TestAnswerNumber = p_TestAnswerNumber,
        TestAnswerText = p_TestAnswerText,
        TestAnswerDesc = p_TestAnswerDesc,
        DisplayOrder = p_DisplayOrder,
        IsCorrectAnswer = p_IsCorrectAnswer,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE TestAnswerID = p_TestAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestAnswers_Delete//
CREATE PROCEDURE EvroLorMLMS_TestAnswers_Delete(
    IN p_TestAnswerID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_TestAnswers WHERE TestAnswerID = p_TestAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestAnswers_SelectByID//
CREATE PROCEDURE EvroLorMLMS_TestAnswers_SelectByID(
    IN p_TestAnswerID INT
)
BEGIN
    SELECT TestAnswerID, _TestQuestionID, TestAnswerNumber, TestAnswerText, TestAnswerDesc, DisplayOrder, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_TestAnswers
    WHERE TestAnswerID = p_TestAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestAnswers_SelectALL//
CREATE PROCEDURE EvroLorMLMS_TestAnswers_SelectALL()
BEGIN
    SELECT TestAnswerID, _TestQuestionID, TestAnswerNumber, TestAnswerText, TestAnswerDesc, DisplayOrder, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_TestAnswers
    ORDER BY TestAnswerID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestAnswers_SelectBy_TestQuestionID//
CREATE PROCEDURE EvroLorMLMS_TestAnswers_SelectBy_TestQuestionID(
    IN p_TestQuestionID INT
)
BEGIN
    SELECT TestAnswerID, _TestQuestionID, TestAnswerNumber, TestAnswerText, TestAnswerDesc, DisplayOrder, IsCorrectAnswer, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_TestAnswers
    WHERE _TestQuestionID = p_TestQuestionID
    ORDER BY TestAnswerNumber, TestAnswerID;
END//

-- ================================================================ TestQuestions

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_Insert//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_Insert(
    IN p_CourseID INT,
    IN p_TestQuestionNumber INT,
    IN p_TestQuestionText TEXT,
    IN p_TestQuestionDesc TEXT,
    IN p_DisplayOrder INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    INSERT INTO EvroLorMLMS_TestQuestions (_CourseID, TestQuestionNumber, TestQuestionText, TestQuestionDesc, DisplayOrder, CreatedByUser, CreatedDate)
    VALUES (p_CourseID, p_TestQuestionNumber, p_TestQuestionText, p_TestQuestionDesc, p_DisplayOrder, p_CreatedByUser, p_CreatedDate);
    SELECT LAST_INSERT_ID();
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_Update//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_Update(
    IN p_TestQuestionID INT,
    IN p_CourseID INT,
    IN p_TestQuestionNumber INT,
    IN p_TestQuestionText TEXT,
    IN p_TestQuestionDesc TEXT,
    IN p_DisplayOrder INT,
    IN p_CreatedByUser INT,
    IN p_CreatedDate VARCHAR(50)
)
BEGIN
    UPDATE EvroLorMLMS_TestQuestions SET
        _CourseID = p_CourseID,
        TestQuestionNumber = p_TestQuestionNumber,
        TestQuestionText = p_TestQuestionText,
        TestQuestionDesc = p_TestQuestionDesc,
        DisplayOrder = p_DisplayOrder,
        CreatedByUser = p_CreatedByUser,
        CreatedDate = p_CreatedDate
    WHERE TestQuestionID = p_TestQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectByID//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectByID(
    IN p_TestQuestionID INT
)
BEGIN
    SELECT TestQuestionID, _CourseID, TestQuestionNumber, TestQuestionText, TestQuestionDesc, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_TestQuestions
    WHERE TestQuestionID = p_TestQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectALL//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectALL()
BEGIN
    SELECT TestQuestionID, _CourseID, TestQuestionNumber, TestQuestionText, TestQuestionDesc, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_TestQuestions
    ORDER BY TestQuestionID;
END//

DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectBy_CourseID//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectBy_CourseID(
    IN p_CourseID INT
)
BEGIN
    SELECT TestQuestionID, _CourseID, TestQuestionNumber, TestQuestionText, TestQuestionDesc, DisplayOrder, CreatedByUser, CreatedDate
    FROM EvroLorMLMS_TestQuestions
    WHERE _CourseID = p_CourseID
    ORDER BY TestQuestionNumber, TestQuestionID;
END//

-- Deletes a test question and its answers.
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_Delete//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_Delete(
    IN p_TestQuestionID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_TestAnswers WHERE _TestQuestionID = p_TestQuestionID;
    DELETE FROM EvroLorMLMS_TestQuestions WHERE TestQuestionID = p_TestQuestionID;
END//

-- Deletes a test question, its answers and the student answers given to them.
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_DeleteComplete//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_DeleteComplete(
    IN p_TestQuestionID INT
)
BEGIN
    DELETE FROM EvroLorMLMS_StudentTestAnswers
    WHERE _TestAnswerID IN (SELECT TestAnswerID FROM EvroLorMLMS_TestAnswers WHERE _TestQuestionID = p_TestQuestionID);
    DELETE FROM EvroLorMLMS_TestAnswers WHERE _TestQuestionID = p_TestQuestionID;
    DELETE FROM EvroLorMLMS_TestQuestions WHERE TestQuestionID = p_TestQuestionID;
END//

-- The questions of an enrolment's course that the enrolment has not answered yet.
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectUnanswered//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectUnanswered(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT tq.TestQuestionID, tq._CourseID, tq.TestQuestionNumber, tq.TestQuestionText, tq.TestQuestionDesc,
           tq.DisplayOrder, tq.CreatedByUser, tq.CreatedDate
    FROM EvroLorMLMS_TestQuestions tq
    JOIN EvroLorMLMS_CourseStudents cs ON cs._CourseID = tq._CourseID
    WHERE cs.CourseStudentID = p_CourseStudentID
      AND NOT EXISTS (SELECT 1
              FROM EvroLorMLMS_StudentTestAnswers sta
              JOIN EvroLorMLMS_TestAnswers ta ON ta.TestAnswerID = sta._TestAnswerID
              WHERE sta._CourseStudentID = cs.CourseStudentID
                AND ta._TestQuestionID = tq.TestQuestionID)
    ORDER BY tq.TestQuestionNumber, tq.TestQuestionID;
END//

-- The first of those, or no row.
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectNextUnanswered//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectNextUnanswered(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT tq.TestQuestionID, tq._CourseID, tq.TestQuestionNumber, tq.TestQuestionText, tq.TestQuestionDesc,
           tq.DisplayOrder, tq.CreatedByUser, tq.CreatedDate
    FROM EvroLorMLMS_TestQuestions tq
    JOIN EvroLorMLMS_CourseStudents cs ON cs._CourseID = tq._CourseID
    WHERE cs.CourseStudentID = p_CourseStudentID
      AND NOT EXISTS (SELECT 1
              FROM EvroLorMLMS_StudentTestAnswers sta
              JOIN EvroLorMLMS_TestAnswers ta ON ta.TestAnswerID = sta._TestAnswerID
              WHERE sta._CourseStudentID = cs.CourseStudentID
                AND ta._TestQuestionID = tq.TestQuestionID)
    ORDER BY tq.TestQuestionNumber, tq.TestQuestionID
    LIMIT 1;
END//

-- The questions the enrolment has answered, one row per question.
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectAnswered//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectAnswered(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT tq.TestQuestionID, tq._CourseID, tq.TestQuestionNumber, tq.TestQuestionText, tq.TestQuestionDesc,
           tq.DisplayOrder, tq.CreatedByUser, tq.CreatedDate
    FROM EvroLorMLMS_TestQuestions tq
    JOIN EvroLorMLMS_CourseStudents cs ON cs._CourseID = tq._CourseID
    WHERE cs.CourseStudentID = p_CourseStudentID
      AND EXISTS (SELECT 1
              FROM EvroLorMLMS_StudentTestAnswers sta
              JOIN EvroLorMLMS_TestAnswers ta ON ta.TestAnswerID = sta._TestAnswerID
              WHERE sta._CourseStudentID = cs.CourseStudentID
                AND ta._TestQuestionID = tq.TestQuestionID)
    ORDER BY tq.TestQuestionNumber, tq.TestQuestionID;
END//

-- The questions the enrolment has answered correctly, one row per question (the score).
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectCorrectlyAnswered//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectCorrectlyAnswered(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT tq.TestQuestionID, tq._CourseID, tq.TestQuestionNumber, tq.TestQuestionText, tq.TestQuestionDesc,
           tq.DisplayOrder, tq.CreatedByUser, tq.CreatedDate
    FROM EvroLorMLMS_TestQuestions tq
    JOIN EvroLorMLMS_CourseStudents cs ON cs._CourseID = tq._CourseID
    WHERE cs.CourseStudentID = p_CourseStudentID
      AND EXISTS (SELECT 1
              FROM EvroLorMLMS_StudentTestAnswers sta
              JOIN EvroLorMLMS_TestAnswers ta ON ta.TestAnswerID = sta._TestAnswerID
              WHERE sta._CourseStudentID = cs.CourseStudentID
                AND ta._TestQuestionID = tq.TestQuestionID
                AND sta.IsCorrectAnswer = 1)
    ORDER BY tq.TestQuestionNumber, tq.TestQuestionID;
END//

-- Each answer the enrolment gave, in the order given: the question, the text of the chosen
-- answer (TestAnswerText) and whether it was right (IsCorrectAnswer).
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectAnsweredWithResults//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectAnsweredWithResults(
    IN p_CourseStudentID INT
)
BEGIN
    SELECT tq.TestQuestionID, tq._CourseID, tq.TestQuestionNumber, tq.TestQuestionText,
           ta.TestAnswerText, tq.TestQuestionDesc, sta.IsCorrectAnswer,
           tq.DisplayOrder, tq.CreatedByUser, tq.CreatedDate
    FROM EvroLorMLMS_StudentTestAnswers sta
    JOIN EvroLorMLMS_TestAnswers ta ON ta.TestAnswerID = sta._TestAnswerID
    JOIN EvroLorMLMS_TestQuestions tq ON tq.TestQuestionID = ta._TestQuestionID
    WHERE sta._CourseStudentID = p_CourseStudentID
    ORDER BY sta.StudentAnswerID;
END//

-- A course's questions, one row per answer choice (TestAnswerText, IsCorrectAnswer of the choice).
DROP PROCEDURE IF EXISTS EvroLorMLMS_TestQuestions_SelectWithAnswersBy_CourseID//
CREATE PROCEDURE EvroLorMLMS_TestQuestions_SelectWithAnswersBy_CourseID(
    IN p_CourseID INT
)
BEGIN
    SELECT tq.TestQuestionID, tq._CourseID, tq.TestQuestionNumber, tq.TestQuestionText,
           ta.TestAnswerText, tq.TestQuestionDesc, ta.IsCorrectAnswer,
           tq.DisplayOrder, tq.CreatedByUser, tq.CreatedDate
    FROM EvroLorMLMS_TestQuestions tq
    JOIN EvroLorMLMS_TestAnswers ta ON ta._TestQuestionID = tq.TestQuestionID
    WHERE tq._CourseID = p_CourseID
    ORDER BY tq.TestQuestionNumber, tq.TestQuestionID, ta.TestAnswerNumber, ta.TestAnswerID;
END//

DELIMITER ;
