-- Stand-in for the host system's SQL Server stored procedures, in MariaDB's SQL.
-- Parameters are named p_ + the caller's name without @; omitted ones arrive as NULL.
-- Insert procedures SELECT the new key; update/delete procedures end with their DML statement,
-- so the call's row count is that statement's (0 = concurrency failure for the callers).

DELIMITER $$

-- G_Person ---------------------------------------------------------------------------------------

CREATE PROCEDURE G_Person_Read(IN p_PersonID INT)
BEGIN
    SELECT PersonID, FirstName, MiddleInit, LastName, DOB, Gender, Email, PhotoData, PhotoDate,
           Comment, IdentificationNumber, KESCode, PersonGlobalID
    FROM G_Person WHERE PersonID = p_PersonID;
END$$

CREATE PROCEDURE G_Person_Insert(IN p_FirstName VARCHAR(100), IN p_MiddleInit VARCHAR(20),
    IN p_LastName VARCHAR(100), IN p_DOB DATETIME, IN p_Gender VARCHAR(1), IN p_Email VARCHAR(255),
    IN p_PhotoData LONGBLOB, IN p_PhotoDate DATETIME, IN p_Comment VARCHAR(4000),
    IN p_IdentificationNumber VARCHAR(50))
BEGIN
    INSERT INTO G_Person (FirstName, MiddleInit, LastName, DOB, Gender, Email, PhotoData, PhotoDate,
                          Comment, IdentificationNumber)
    VALUES (IFNULL(p_FirstName, ''), IFNULL(p_MiddleInit, ''), IFNULL(p_LastName, ''),
            IFNULL(p_DOB, '1900-01-01'), IFNULL(NULLIF(p_Gender, ''), 'U'), IFNULL(p_Email, ''),
            p_PhotoData, IFNULL(p_PhotoDate, '1900-01-01'), IFNULL(p_Comment, ''),
            IFNULL(p_IdentificationNumber, ''));
    SELECT PersonID FROM G_Person WHERE PersonID = LAST_INSERT_ID();
END$$

-- An omitted @PhotoData keeps the stored photo (search results never carry the photo).
CREATE PROCEDURE G_Person_Update(IN p_PersonId INT, IN p_FirstName VARCHAR(100),
    IN p_MiddleInit VARCHAR(20), IN p_LastName VARCHAR(100), IN p_DOB DATETIME, IN p_Gender VARCHAR(1),
    IN p_Email VARCHAR(255), IN p_PhotoData LONGBLOB, IN p_PhotoDate DATETIME, IN p_Comment VARCHAR(4000),
    IN p_IdentificationNumber VARCHAR(50), IN p_originalFirstName VARCHAR(100),
    IN p_originalMiddleInit VARCHAR(20), IN p_originalLastName VARCHAR(100), IN p_originalDOB DATETIME,
    IN p_originalGender VARCHAR(1), IN p_originalEmail VARCHAR(255), IN p_originalComment VARCHAR(4000),
    IN p_originalIdentificationNumber VARCHAR(50))
BEGIN
    UPDATE G_Person
    SET FirstName = IFNULL(p_FirstName, ''), MiddleInit = IFNULL(p_MiddleInit, ''),
        LastName = IFNULL(p_LastName, ''), DOB = IFNULL(p_DOB, '1900-01-01'),
        Gender = IFNULL(NULLIF(p_Gender, ''), 'U'), Email = IFNULL(p_Email, ''),
        PhotoData = IFNULL(p_PhotoData, PhotoData), PhotoDate = IFNULL(p_PhotoDate, PhotoDate),
        Comment = IFNULL(p_Comment, ''), IdentificationNumber = IFNULL(p_IdentificationNumber, '')
    WHERE PersonID = p_PersonId
      AND FirstName <=> IFNULL(p_originalFirstName, '') AND MiddleInit <=> IFNULL(p_originalMiddleInit, '')
      AND LastName <=> IFNULL(p_originalLastName, '') AND DOB <=> p_originalDOB AND Gender <=> IFNULL(p_originalGender, '')
      AND Email <=> IFNULL(p_originalEmail, '') AND Comment <=> IFNULL(p_originalComment, '')
      AND IdentificationNumber <=> IFNULL(p_originalIdentificationNumber, '');
END$$

CREATE PROCEDURE G_Person_FindPersonIdByFirstLastName(IN p_FirstName VARCHAR(100), IN p_LastName VARCHAR(100))
BEGIN
    SELECT PersonID FROM G_Person
    WHERE FirstName = TRIM(p_FirstName) AND LastName = TRIM(p_LastName)
    ORDER BY PersonID LIMIT 1;
END$$

CREATE PROCEDURE G_Person_GetDOB(IN p_PersonID INT)
BEGIN
    SELECT DOB FROM G_Person WHERE PersonID = p_PersonID;
END$$

CREATE PROCEDURE G_Person_GetInfoDetailList()
BEGIN
    SELECT PersonID, FirstName, MiddleInit, LastName, DOB, Gender, Email, PhotoData, PhotoDate,
           Comment, IdentificationNumber
    FROM G_Person ORDER BY LastName, FirstName, PersonID;
END$$

-- Possible duplicates of a new person: the first name starts with @FirstName and the last name
-- contains @LastName. Points: 2 when an address (street contains, city starts) or a phone also
-- matches, else 1. Last name, streets and phones arrive with quotes doubled; cities do not.
CREATE PROCEDURE G_Person_SearchAllPeople(IN p_FirstName VARCHAR(100), IN p_LastName VARCHAR(100),
    IN p_AddressA VARCHAR(255), IN p_CityA VARCHAR(100), IN p_PhoneA VARCHAR(50),
    IN p_AddressB VARCHAR(255), IN p_CityB VARCHAR(100), IN p_PhoneB VARCHAR(50))
BEGIN
    DECLARE v_first VARCHAR(100) DEFAULT TRIM(IFNULL(p_FirstName, ''));
    DECLARE v_last VARCHAR(100) DEFAULT REPLACE(TRIM(IFNULL(p_LastName, '')), '''''', '''');
    DECLARE v_addrA VARCHAR(255) DEFAULT REPLACE(TRIM(IFNULL(p_AddressA, '')), '''''', '''');
    DECLARE v_addrB VARCHAR(255) DEFAULT REPLACE(TRIM(IFNULL(p_AddressB, '')), '''''', '''');
    DECLARE v_cityA VARCHAR(100) DEFAULT TRIM(IFNULL(p_CityA, ''));
    DECLARE v_cityB VARCHAR(100) DEFAULT TRIM(IFNULL(p_CityB, ''));
    DECLARE v_phoneA VARCHAR(50) DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_PhoneA, '')), '''''', ''''), ' ', '');
    DECLARE v_phoneB VARCHAR(50) DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_PhoneB, '')), '''''', ''''), ' ', '');

    SELECT p.PersonID, p.FirstName, p.MiddleInit, p.LastName, p.DOB, p.Gender, p.Email,
           CAST(1 + (EXISTS (SELECT 1 FROM G_PersonAddress a WHERE a.PersonID = p.PersonID
                        AND ((v_addrA <> '' AND a.Address1 LIKE CONCAT('%', v_addrA, '%') AND a.City LIKE CONCAT(v_cityA, '%'))
                          OR (v_addrB <> '' AND a.Address1 LIKE CONCAT('%', v_addrB, '%') AND a.City LIKE CONCAT(v_cityB, '%'))))
                     OR EXISTS (SELECT 1 FROM G_PersonPhoneNumber ph WHERE ph.PersonID = p.PersonID
                        AND ((v_phoneA <> '' AND REPLACE(ph.Phone, ' ', '') LIKE CONCAT('%', v_phoneA, '%'))
                          OR (v_phoneB <> '' AND REPLACE(ph.Phone, ' ', '') LIKE CONCAT('%', v_phoneB, '%'))))) AS INT) AS Points,
           p.PhotoData, p.PhotoDate, p.Comment, p.IdentificationNumber
    FROM G_Person p
    WHERE v_last <> '' AND p.LastName LIKE CONCAT('%', v_last, '%') AND p.FirstName LIKE CONCAT(v_first, '%')
    ORDER BY Points DESC, p.LastName, p.FirstName, p.PersonID;
END$$

-- @targetListing: segments split by '|', one result set per segment (empty ones included);
-- each segment holds conditions split by '^', AND-ed: G_person.<column>='<value>' with quotes
-- doubled inside the value. A value holding '%' is a LIKE pattern; DOB is 'dd Mon yyyy'.
-- Each row is person x address x phone; AddressID/PhoneID are 0 when there is none.
CREATE PROCEDURE G_Person_SearchMultiplePersonsInfo(IN p_targetListing TEXT)
BEGIN
    DECLARE v_rest, v_seg, v_cond, v_col, v_val, v_where, v_msg TEXT;
    DECLARE v_pos INT;
    DECLARE v_dob DATE;
    SET v_rest = IFNULL(p_targetListing, '');
    segments: LOOP
        SET v_seg = SUBSTRING_INDEX(v_rest, '|', 1);
        SET v_where = '';
        WHILE v_seg <> '' DO
            SET v_cond = TRIM(SUBSTRING_INDEX(v_seg, '^', 1));
            SET v_seg = IF(LOCATE('^', v_seg) > 0, SUBSTRING(v_seg, LOCATE('^', v_seg) + 1), '');
            IF v_cond <> '' THEN
                SET v_pos = LOCATE('=', v_cond);
                SET v_col = SUBSTRING_INDEX(TRIM(LEFT(v_cond, GREATEST(v_pos - 1, 0))), '.', -1);
                SET v_val = TRIM(SUBSTRING(v_cond, v_pos + 1));
                IF v_pos = 0 OR CHAR_LENGTH(v_val) < 2 OR LEFT(v_val, 1) <> '''' OR RIGHT(v_val, 1) <> ''''
                   OR NOT EXISTS (SELECT 1 FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE()
                                  AND LOWER(TABLE_NAME) = 'g_person' AND COLUMN_NAME = v_col) THEN
                    SET v_msg = CONCAT('Unreadable search condition: ', LEFT(v_cond, 200));
                    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = v_msg;
                END IF;
                SET v_val = REPLACE(SUBSTRING(v_val, 2, CHAR_LENGTH(v_val) - 2), '''''', '''');
                IF v_col = 'DOB' THEN
                    -- A date in an unknown form is left out rather than matching nobody.
                    BEGIN
                        DECLARE CONTINUE HANDLER FOR SQLEXCEPTION SET v_dob = NULL;
                        SET v_dob = STR_TO_DATE(v_val, '%d %b %Y');
                        IF v_dob IS NULL THEN
                            SET v_dob = STR_TO_DATE(v_val, '%Y-%m-%d');
                        END IF;
                    END;
                    IF v_dob IS NOT NULL THEN
                        SET v_where = CONCAT(v_where, ' AND DATE(G_Person.DOB) = ', QUOTE(v_dob));
                    END IF;
                ELSEIF LOCATE('%', v_val) > 0 THEN
                    SET v_where = CONCAT(v_where, ' AND G_Person.', v_col, ' LIKE ', QUOTE(v_val));
                ELSE
                    SET v_where = CONCAT(v_where, ' AND G_Person.', v_col, ' = ', QUOTE(v_val));
                END IF;
            END IF;
        END WHILE;
        IF v_where = '' THEN
            SET v_where = ' AND 1 = 0';
        END IF;
        SET @g_person_search_sql = CONCAT(
            'SELECT G_Person.PersonID, G_Person.FirstName, G_Person.MiddleInit, G_Person.LastName, G_Person.DOB, ',
            'G_Person.Gender, G_Person.Email, G_Person.Comment, G_Person.IdentificationNumber, ',
            'IFNULL(a.AddressID, 0) AS AddressID, a.Address1, a.Address2, a.City, a.Region, a.PostalCode, ',
            'a.isMailing, a.isPrimaryPhysical, a.Comment AS CommentAddress, a.SortOrder AS SortOrderAddress, ',
            'IFNULL(ph.PhoneID, 0) AS PhoneID, ph.PhoneNumberTID, ph.AreaCode, ph.Phone, ph.Comment AS CommentPhone, ',
            'ph.SortOrder AS SortOrderPhone ',
            'FROM G_Person LEFT JOIN G_PersonAddress a ON a.PersonID = G_Person.PersonID ',
            'LEFT JOIN G_PersonPhoneNumber ph ON ph.PersonID = G_Person.PersonID ',
            'WHERE 1 = 1', v_where,
            ' ORDER BY G_Person.LastName, G_Person.FirstName, G_Person.PersonID, a.SortOrder, a.AddressID, ph.SortOrder, ph.PhoneID');
        PREPARE g_person_search FROM @g_person_search_sql;
        EXECUTE g_person_search;
        DEALLOCATE PREPARE g_person_search;
        IF LOCATE('|', v_rest) = 0 THEN
            LEAVE segments;
        END IF;
        SET v_rest = SUBSTRING(v_rest, LOCATE('|', v_rest) + 1);
    END LOOP;
END$$

-- The same search, taking where-statements in the same '|' / '^' framing.
CREATE PROCEDURE G_Person_SearchMultipleWhereStatements(IN p_WhereStatments TEXT)
BEGIN
    CALL G_Person_SearchMultiplePersonsInfo(p_WhereStatments);
END$$

-- G_PersonAddress ---------------------------------------------------------------------------------

CREATE PROCEDURE G_PersonAddress_GetInfoListDetail_ByPersonID(IN p_PersonID INT)
BEGIN
    SELECT AddressID, PersonID, Address1, Address2, City, Region, PostalCode, isMailing,
           isPrimaryPhysical, Comment, SortOrder
    FROM G_PersonAddress WHERE PersonID = p_PersonID ORDER BY SortOrder, AddressID;
END$$

CREATE PROCEDURE G_PersonAddress_GetInfoListDetail_ByAccountPrimaryPayor(IN p_AccountID INT)
BEGIN
    SELECT a.AddressID, a.PersonID, a.Address1, a.Address2, a.City, a.Region, a.PostalCode, a.isMailing,
           a.isPrimaryPhysical, a.Comment, a.SortOrder
    FROM G_PersonAddress a
    WHERE a.PersonID = (SELECT pr.PersonID FROM AR_AccountPayorRel pr WHERE pr.AccountID = p_AccountID
                        ORDER BY pr.SortOrder, pr.AccountPayorRelID LIMIT 1)
    ORDER BY a.SortOrder, a.AddressID;
END$$

CREATE PROCEDURE G_PersonAddress_GetAll()
BEGIN
    SELECT AddressID, PersonID, Address1, Address2, City, Region, PostalCode, isMailing,
           isPrimaryPhysical, Comment, SortOrder
    FROM G_PersonAddress ORDER BY PersonID, SortOrder, AddressID;
END$$

CREATE PROCEDURE G_PersonAddress_Read(IN p_AddressID INT)
BEGIN
    SELECT AddressID, PersonID, Address1, Address2, City, Region, PostalCode, isMailing,
           isPrimaryPhysical, Comment, SortOrder
    FROM G_PersonAddress WHERE AddressID = p_AddressID;
END$$

CREATE PROCEDURE G_PersonAddress_Insert(IN p_PersonId INT, IN p_Address1 VARCHAR(255),
    IN p_Address2 VARCHAR(255), IN p_City VARCHAR(100), IN p_Region VARCHAR(100),
    IN p_PostalCode VARCHAR(20), IN p_isMailing BOOLEAN, IN p_isPrimaryPhysical BOOLEAN,
    IN p_Comment VARCHAR(4000), IN p_SortOrder INT)
BEGIN
    INSERT INTO G_PersonAddress (PersonID, Address1, Address2, City, Region, PostalCode, isMailing,
                                 isPrimaryPhysical, Comment, SortOrder)
    VALUES (p_PersonId, IFNULL(p_Address1, ''), IFNULL(p_Address2, ''), IFNULL(p_City, ''),
            IFNULL(p_Region, ''), IFNULL(p_PostalCode, ''), IFNULL(p_isMailing, 0),
            IFNULL(p_isPrimaryPhysical, 0), IFNULL(p_Comment, ''), IFNULL(p_SortOrder, 0));
    SELECT AddressID FROM G_PersonAddress WHERE AddressID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE G_PersonAddress_Update(IN p_AddressId INT, IN p_PersonId INT, IN p_Address1 VARCHAR(255),
    IN p_Address2 VARCHAR(255), IN p_City VARCHAR(100), IN p_Region VARCHAR(100),
    IN p_PostalCode VARCHAR(20), IN p_isMailing BOOLEAN, IN p_isPrimaryPhysical BOOLEAN,
    IN p_Comment VARCHAR(4000), IN p_SortOrder INT, IN p_originalPersonId INT,
    IN p_originalAddress1 VARCHAR(255), IN p_originalAddress2 VARCHAR(255), IN p_originalCity VARCHAR(100),
    IN p_originalRegion VARCHAR(100), IN p_originalPostalCode VARCHAR(20), IN p_originalisMailing BOOLEAN,
    IN p_originalisPrimaryPhysical BOOLEAN, IN p_originalComment VARCHAR(4000), IN p_originalSortOrder INT)
BEGIN
    UPDATE G_PersonAddress
    SET PersonID = p_PersonId, Address1 = IFNULL(p_Address1, ''), Address2 = IFNULL(p_Address2, ''),
        City = IFNULL(p_City, ''), Region = IFNULL(p_Region, ''), PostalCode = IFNULL(p_PostalCode, ''),
        isMailing = IFNULL(p_isMailing, 0), isPrimaryPhysical = IFNULL(p_isPrimaryPhysical, 0),
        Comment = IFNULL(p_Comment, ''), SortOrder = IFNULL(p_SortOrder, 0)
    WHERE AddressID = p_AddressId
      AND PersonID <=> p_originalPersonId AND Address1 <=> IFNULL(p_originalAddress1, '')
      AND Address2 <=> IFNULL(p_originalAddress2, '') AND City <=> IFNULL(p_originalCity, '') AND Region <=> IFNULL(p_originalRegion, '')
      AND PostalCode <=> IFNULL(p_originalPostalCode, '') AND isMailing <=> p_originalisMailing
      AND isPrimaryPhysical <=> p_originalisPrimaryPhysical AND Comment <=> IFNULL(p_originalComment, '')
      AND SortOrder <=> p_originalSortOrder;
END$$

CREATE PROCEDURE G_PersonAddress_Delete(IN p_AddressID INT)
BEGIN
    DELETE FROM G_PersonAddress WHERE AddressID = p_AddressID;
END$$

-- G_PersonPhoneNumber -----------------------------------------------------------------------------

CREATE PROCEDURE G_PersonPhoneNumber_GetInfoListDetail_ByPersonID(IN p_PersonID INT)
BEGIN
    SELECT PhoneID, PersonID, PhoneNumberTID, AreaCode, Phone, Comment, SortOrder
    FROM G_PersonPhoneNumber WHERE PersonID = p_PersonID ORDER BY SortOrder, PhoneID;
END$$

CREATE PROCEDURE G_PersonPhoneNumber_GetAll()
BEGIN
    SELECT PhoneID, PersonID, PhoneNumberTID, AreaCode, Phone, Comment, SortOrder
    FROM G_PersonPhoneNumber ORDER BY PersonID, SortOrder, PhoneID;
END$$

CREATE PROCEDURE G_PersonPhoneNumber_Read(IN p_PhoneID INT)
BEGIN
    SELECT PhoneID, PersonID, PhoneNumberTID, AreaCode, Phone, Comment, SortOrder
    FROM G_PersonPhoneNumber WHERE PhoneID = p_PhoneID;
END$$

CREATE PROCEDURE G_PersonPhoneNumber_Insert(IN p_PersonId INT, IN p_PhoneNumberTId INT,
    IN p_AreaCode VARCHAR(20), IN p_Phone VARCHAR(50), IN p_Comment VARCHAR(4000), IN p_SortOrder INT)
BEGIN
    INSERT INTO G_PersonPhoneNumber (PersonID, PhoneNumberTID, AreaCode, Phone, Comment, SortOrder)
    VALUES (p_PersonId, IFNULL(p_PhoneNumberTId, 0), IFNULL(p_AreaCode, ''), IFNULL(p_Phone, ''),
            IFNULL(p_Comment, ''), IFNULL(p_SortOrder, 0));
    SELECT PhoneID FROM G_PersonPhoneNumber WHERE PhoneID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE G_PersonPhoneNumber_Update(IN p_PhoneId INT, IN p_PersonId INT, IN p_PhoneNumberTId INT,
    IN p_AreaCode VARCHAR(20), IN p_Phone VARCHAR(50), IN p_Comment VARCHAR(4000), IN p_SortOrder INT,
    IN p_originalPersonId INT, IN p_originalPhoneNumberTId INT, IN p_originalAreaCode VARCHAR(20),
    IN p_originalPhone VARCHAR(50), IN p_originalComment VARCHAR(4000), IN p_originalSortOrder INT)
BEGIN
    UPDATE G_PersonPhoneNumber
    SET PersonID = p_PersonId, PhoneNumberTID = IFNULL(p_PhoneNumberTId, 0), AreaCode = IFNULL(p_AreaCode, ''),
        Phone = IFNULL(p_Phone, ''), Comment = IFNULL(p_Comment, ''), SortOrder = IFNULL(p_SortOrder, 0)
    WHERE PhoneID = p_PhoneId
      AND PersonID <=> p_originalPersonId AND PhoneNumberTID <=> p_originalPhoneNumberTId
      AND AreaCode <=> IFNULL(p_originalAreaCode, '') AND Phone <=> IFNULL(p_originalPhone, '')
      AND Comment <=> IFNULL(p_originalComment, '') AND SortOrder <=> p_originalSortOrder;
END$$

CREATE PROCEDURE G_PersonPhoneNumber_Delete(IN p_PhoneID INT)
BEGIN
    DELETE FROM G_PersonPhoneNumber WHERE PhoneID = p_PhoneID;
END$$

-- Schools, states ---------------------------------------------------------------------------------

-- @SchoolOnlyLogo = 0 falls back to the region's logo when the school has none.
CREATE PROCEDURE G_Schools_Read(IN p_SchoolID INT, IN p_SchoolOnlyLogo BOOLEAN)
BEGIN
    SELECT s.SchoolID, s.RegionID, IFNULL(r.RegionName, '') AS RegionName, s.Code, s.Director,
           s.EmailAddress, s.SchoolName, s.Address1, s.Address2, s.City, s.Region, s.PostalCode,
           s.AreaCode1, s.PhoneNumber1, s.AreaCode2, s.PhoneNumber2, s.AreaCodeFax, s.FaxNumber,
           s.SortOrder, IF(IFNULL(p_SchoolOnlyLogo, 0), s.Logo, IFNULL(s.Logo, r.Logo)) AS Logo
    FROM G_Schools s LEFT JOIN G_Regions r ON r.RegionID = s.RegionID
    WHERE s.SchoolID = p_SchoolID;
END$$

CREATE PROCEDURE G_Schools_GetInfoDetailAll(IN p_IncludeLogos BOOLEAN)
BEGIN
    SELECT s.RegionID AS regionId, s.SchoolID, s.Code, s.Director, s.EmailAddress, s.SchoolName,
           s.Address1, s.Address2, s.City, s.Region, s.PostalCode, s.AreaCode1, s.PhoneNumber1,
           s.AreaCode2, s.PhoneNumber2, s.AreaCodeFax, s.FaxNumber, s.SortOrder,
           IFNULL((SELECT CAST(GROUP_CONCAT(m.MealTypeID ORDER BY m.MealTypeID SEPARATOR ',') AS CHAR(1000))
                   FROM G_SchoolMealTypes m WHERE m.SchoolID = s.SchoolID), '') AS MTMealIDs,
           IFNULL((SELECT CAST(GROUP_CONCAT(t.Abbreviation ORDER BY m.MealTypeID SEPARATOR ',') AS CHAR(1000))
                   FROM G_SchoolMealTypes m JOIN G_MealTypes t ON t.MealTypeID = m.MealTypeID
                   WHERE m.SchoolID = s.SchoolID), '') AS MTMealAbbs,
           IF(IFNULL(p_IncludeLogos, 0), s.Logo, NULL) AS Logo
    FROM G_Schools s ORDER BY s.SortOrder, s.SchoolName, s.SchoolID;
END$$

CREATE PROCEDURE G_StateList_Load_All_Active()
BEGIN
    SELECT StateListID, Abbreviation, LongName, Active FROM G_StateList
    WHERE Active = 1 ORDER BY LongName;
END$$

CREATE PROCEDURE G_StateList_Read(IN p_StateListID INT)
BEGIN
    SELECT StateListID, Abbreviation, LongName, Active FROM G_StateList WHERE StateListID = p_StateListID;
END$$

-- Types ------------------------------------------------------------------------------------------

CREATE PROCEDURE G_TypesTable_GetInfoListDetailByGroupName(IN p_GroupName VARCHAR(50))
BEGIN
    SELECT TypeID, GroupName, TypeDescription, SortOrder, Comment, Active, SysItem
    FROM G_TypesTable WHERE GroupName = p_GroupName ORDER BY SortOrder, TypeDescription;
END$$

CREATE PROCEDURE G_TypesTable_ReadByGroupNameAndTypeDescription(IN p_GroupName VARCHAR(50),
    IN p_TypeDescription VARCHAR(100))
BEGIN
    SELECT TypeID AS TypeId, GroupName, TypeDescription, SortOrder, Comment, Active, SysItem
    FROM G_TypesTable WHERE GroupName = p_GroupName AND TypeDescription = p_TypeDescription;
END$$

CREATE PROCEDURE G_TypesTable_ReadByTID(IN p_TID INT)
BEGIN
    SELECT TypeID AS TypeId, GroupName, TypeDescription, SortOrder, Comment, Active, SysItem
    FROM G_TypesTable WHERE TypeID = p_TID;
END$$

CREATE PROCEDURE G_TypesTable_Read(IN p_TypeID INT)
BEGIN
    SELECT TypeID, GroupName, TypeDescription, SortOrder, Comment, Active, SysItem
    FROM G_TypesTable WHERE TypeID = p_TypeID;
END$$

-- Options -----------------------------------------------------------------------------------------

CREATE PROCEDURE G_OptionsDefault_Value_ByDescription(IN p_Description VARCHAR(100))
BEGIN
    SELECT Value FROM G_OptionsDefault WHERE Description = p_Description;
END$$

CREATE PROCEDURE G_OptionsDefault_ReadByDescription(IN p_Description VARCHAR(100))
BEGIN
    SELECT OptionsDefaultID, Description, Value, ToolTip, Sys
    FROM G_OptionsDefault WHERE Description = p_Description;
END$$

CREATE PROCEDURE G_OptionsDefault_Read(IN p_OptionsDefaultID INT)
BEGIN
    SELECT OptionsDefaultID, Description, Value, ToolTip, Sys
    FROM G_OptionsDefault WHERE OptionsDefaultID = p_OptionsDefaultID;
END$$

-- The school's value, or the default when the school has none.
CREATE PROCEDURE G_OptionsSchool_Value_ByDescriptionSchool(IN p_Description VARCHAR(100), IN p_SchoolID INT)
BEGIN
    SELECT IFNULL(os.Value, od.Value) AS Value
    FROM G_OptionsDefault od
    LEFT JOIN G_OptionsSchool os ON os.OptionsDefaultID = od.OptionsDefaultID AND os.SchoolID = p_SchoolID
    WHERE od.Description = p_Description;
END$$

CREATE PROCEDURE G_OptionsSchool_Read(IN p_OptionsSchoolID INT)
BEGIN
    SELECT OptionsSchoolID, OptionsDefaultID, SchoolID, Value, Sys
    FROM G_OptionsSchool WHERE OptionsSchoolID = p_OptionsSchoolID;
END$$

-- Users -------------------------------------------------------------------------------------------

CREATE PROCEDURE G_ZalneVelUser_Read(IN p_ZalneVelUserID INT)
BEGIN
    SELECT u.ZalneVelUserID, u.Title, u.Identifier, u.UserName, u.PersonID, u.UserGroupTID, u.IsActive,
           IFNULL(p.FirstName, '') AS FirstName, IFNULL(p.MiddleInit, '') AS MiddleInit,
           IFNULL(p.LastName, '') AS LastName
    FROM G_ZalneVelUser u LEFT JOIN G_Person p ON p.PersonID = u.PersonID
    WHERE u.ZalneVelUserID = p_ZalneVelUserID;
END$$

-- Tracking and user-defined data ------------------------------------------------------------------

CREATE PROCEDURE G_TrackingData_Insert(IN p_TrackingItemId INT, IN p_TrackingExTId INT, IN p_TargetId INT)
BEGIN
    INSERT INTO G_TrackingData (TrackingItemID, TrackingExTID, TargetID)
    VALUES (p_TrackingItemId, IFNULL(p_TrackingExTId, 0), p_TargetId);
    SELECT TrackingDataID FROM G_TrackingData WHERE TrackingDataID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE G_TrackingData_Read(IN p_TrackingDataID INT)
BEGIN
    SELECT TrackingDataID, TrackingItemID, TrackingExTID, TargetID
    FROM G_TrackingData WHERE TrackingDataID = p_TrackingDataID;
END$$

CREATE PROCEDURE G_TrackingData_Update(IN p_TrackingDataId INT, IN p_TrackingItemId INT,
    IN p_TrackingExTId INT, IN p_TargetId INT, IN p_originalTrackingItemId INT,
    IN p_originalTrackingExTId INT, IN p_originalTargetId INT)
BEGIN
    UPDATE G_TrackingData
    SET TrackingItemID = p_TrackingItemId, TrackingExTID = IFNULL(p_TrackingExTId, 0), TargetID = p_TargetId
    WHERE TrackingDataID = p_TrackingDataId AND TrackingItemID <=> p_originalTrackingItemId
      AND TrackingExTID <=> p_originalTrackingExTId AND TargetID <=> p_originalTargetId;
END$$

CREATE PROCEDURE G_UserDefinedData_ReadEX(IN p_UserDefinedDataID INT)
BEGIN
    SELECT d.UserDefinedDataID, d.UserDefinedFieldID, d.TargetID, d.TxtValue, d.DatValue, d.BooValue,
           d.DecValue, IFNULL(f.DataClass, '') AS DataClass
    FROM G_UserDefinedData d LEFT JOIN G_UserDefinedField f ON f.UserDefinedFieldID = d.UserDefinedFieldID
    WHERE d.UserDefinedDataID = p_UserDefinedDataID;
END$$

-- G_ExtrasData (column order is read by position: KeyValue 4, Data1 5, Data2 6) -------------------

CREATE PROCEDURE G_ExtrasData_GetInfoByExtraId(IN p_ExtraID INT)
BEGIN
    SELECT ExtraDataID, ExtraID, RecordType, SchoolID, KeyValue, Data1, IFNULL(Data2, '') AS Data2
    FROM G_ExtrasData WHERE ExtraID = p_ExtraID ORDER BY ExtraDataID;
END$$

CREATE PROCEDURE G_ExtrasData_GetInfoByExtraIdSchoolIdTypeId(IN p_ExtraID INT, IN p_SchoolID INT, IN p_RecordType INT)
BEGIN
    SELECT ExtraDataID, ExtraID, RecordType, SchoolID, KeyValue, Data1, IFNULL(Data2, '') AS Data2
    FROM G_ExtrasData
    WHERE ExtraID = p_ExtraID AND SchoolID = p_SchoolID AND RecordType = p_RecordType
    ORDER BY ExtraDataID;
END$$

CREATE PROCEDURE G_ExtrasData_Insert(IN p_ExtraID INT, IN p_RecordType INT, IN p_SchoolID INT,
    IN p_KeyValue VARCHAR(255), IN p_Data1 VARCHAR(4000), IN p_Data2 VARCHAR(4000))
BEGIN
    INSERT INTO G_ExtrasData (ExtraID, RecordType, SchoolID, KeyValue, Data1, Data2)
    VALUES (p_ExtraID, p_RecordType, IFNULL(p_SchoolID, 0), IFNULL(p_KeyValue, ''), IFNULL(p_Data1, ''), p_Data2);
    SELECT ExtraDataID FROM G_ExtrasData WHERE ExtraDataID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE G_ExtrasData_UpdateRecord(IN p_ExtraDataID INT, IN p_ExtraID INT, IN p_RecordType INT,
    IN p_SchoolID INT, IN p_KeyValue VARCHAR(255), IN p_Data1 VARCHAR(4000), IN p_Data2 VARCHAR(4000))
BEGIN
    UPDATE G_ExtrasData
    SET ExtraID = p_ExtraID, RecordType = p_RecordType, SchoolID = IFNULL(p_SchoolID, 0),
        KeyValue = IFNULL(p_KeyValue, ''), Data1 = IFNULL(p_Data1, ''), Data2 = p_Data2
    WHERE ExtraDataID = p_ExtraDataID;
END$$

-- Accounts ----------------------------------------------------------------------------------------

CREATE PROCEDURE AR_Account_Insert(IN p_SchoolId INT, IN p_AccountKey VARCHAR(8), IN p_IsHidden BOOLEAN,
    IN p_Comment VARCHAR(200), IN p_Alert VARCHAR(50))
BEGIN
    INSERT INTO AR_Account (SchoolID, AccountKey, IsHidden, Comment, Alert)
    VALUES (p_SchoolId, UPPER(TRIM(IFNULL(p_AccountKey, ''))), IFNULL(p_IsHidden, 0), IFNULL(p_Comment, ''),
            IFNULL(p_Alert, ''));
    SELECT AccountID FROM AR_Account WHERE AccountID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_Account_InsertAccountOnly(IN p_SchoolId INT, IN p_AccountKey VARCHAR(8),
    IN p_IsHidden BOOLEAN, IN p_Comment VARCHAR(200), IN p_Alert VARCHAR(50))
BEGIN
    CALL AR_Account_Insert(p_SchoolId, p_AccountKey, p_IsHidden, p_Comment, p_Alert);
END$$

-- Payors in order; the first (lowest SortOrder) is the primary payor.
CREATE PROCEDURE AR_Account_LoadPayors(IN p_AccountID INT)
BEGIN
    SELECT pr.AccountPayorRelID, pr.PersonID, pr.SortOrder, p.FirstName, p.MiddleInit, p.LastName,
           p.PhotoData, p.DOB, p.Email, p.IdentificationNumber
    FROM AR_AccountPayorRel pr JOIN G_Person p ON p.PersonID = pr.PersonID
    WHERE pr.AccountID = p_AccountID ORDER BY pr.SortOrder, pr.AccountPayorRelID;
END$$

-- Account tracking for display: item, then explanation, sorted by item.
CREATE PROCEDURE AR_Account_LoadTrackingForDisplay(IN p_AccountID INT)
BEGIN
    SELECT td.TrackingDataID, ti.ItemName, IFNULL(t.TypeDescription, '') AS Explanation
    FROM G_TrackingData td
    JOIN G_TrackingItem ti ON ti.TrackingItemID = td.TrackingItemID
    JOIN G_TrackingCategory tc ON tc.TrackingCategoryID = ti.TrackingCategoryID AND tc.TargetType = 'Account'
    LEFT JOIN G_TypesTable t ON t.TypeID = td.TrackingExTID
    WHERE td.TargetID = p_AccountID ORDER BY ti.ItemName, td.TrackingDataID;
END$$

-- Shared by AR_Account_Read and AR_ChildSchool_GetInfoByAccountID: six result sets about the
-- account's children: children, child tracking, child user-defined data, parent assignments,
-- the school's custom parent fields, the account's agencies.
CREATE PROCEDURE AR_Account_ChildSets(IN p_AccountID INT)
BEGIN
    SELECT cs.SchoolID, cs.ChildSchoolID, cs.PersonID, cs.FoodStatusID, cs.PrimaryWorkAreaID,
           p.FirstName, p.MiddleInit, p.LastName, p.DOB, p.Gender, p.Email, p.PhotoData, p.PhotoDate,
           p.Comment, IFNULL(es.TypeDescription, '') AS EnrollmentStatus,
           IFNULL(fs.TypeDescription, '') AS FoodProgram, IFNULL(c.WorkAreaName, '') AS PrimaryClassroom,
           e.StartDate AS EnrollmentDate
    FROM AR_AccountChildRel acr
    JOIN AR_ChildSchool cs ON cs.ChildSchoolID = acr.ChildSchoolID
    JOIN G_Person p ON p.PersonID = cs.PersonID
    LEFT JOIN AR_Enrollment e ON e.EnrollmentID =
        (SELECT e2.EnrollmentID FROM AR_Enrollment e2 WHERE e2.ChildSchoolID = cs.ChildSchoolID
         ORDER BY (e2.StartDate <= NOW()) DESC, e2.StartDate DESC LIMIT 1)
    LEFT JOIN G_TypesTable es ON es.TypeID = e.EnrollmentStatusTID
    LEFT JOIN G_TypesTable fs ON fs.TypeID = cs.FoodStatusID
    LEFT JOIN AR_Classroom c ON c.WorkAreaID = cs.PrimaryWorkAreaID
    WHERE acr.AccountID = p_AccountID
    ORDER BY p.LastName, p.FirstName, cs.ChildSchoolID;

    SELECT cs.PersonID, tc.CategoryName, ti.ItemName
    FROM AR_AccountChildRel acr
    JOIN AR_ChildSchool cs ON cs.ChildSchoolID = acr.ChildSchoolID
    JOIN G_TrackingData td ON td.TargetID = cs.ChildSchoolID
    JOIN G_TrackingItem ti ON ti.TrackingItemID = td.TrackingItemID
    JOIN G_TrackingCategory tc ON tc.TrackingCategoryID = ti.TrackingCategoryID AND tc.TargetType = 'Child'
    WHERE acr.AccountID = p_AccountID
    ORDER BY cs.PersonID, tc.CategoryName, ti.ItemName;

    SELECT PersonID, Label, ControlType, DefaultValue FROM (
        SELECT cs.PersonID, f.Label, f.DataClass AS ControlType,
               CASE f.DataClass WHEN 'dat' THEN DATE_FORMAT(d.DatValue, '%Y-%m-%d')
                                WHEN 'boo' THEN IF(d.BooValue, 'True', 'False')
                                WHEN 'dec' THEN CAST(d.DecValue AS CHAR)
                                ELSE d.TxtValue END AS DefaultValue
        FROM AR_AccountChildRel acr
        JOIN AR_ChildSchool cs ON cs.ChildSchoolID = acr.ChildSchoolID
        JOIN G_UserDefinedData d ON d.TargetID = cs.ChildSchoolID
        JOIN G_UserDefinedField f ON f.UserDefinedFieldID = d.UserDefinedFieldID AND f.TargetType = 'Child'
        WHERE acr.AccountID = p_AccountID) x
    WHERE DefaultValue IS NOT NULL
    ORDER BY PersonID, Label, DefaultValue;

    SELECT cr.ChildRelID, cr.ChildSchoolID, cr.PersonID, cr.ChildRelTID, cr.IsLivesWith, cr.IsEmergency, cr.IsPickup
    FROM AR_AccountChildRel acr JOIN AR_ChildRel cr ON cr.ChildSchoolID = acr.ChildSchoolID
    WHERE acr.AccountID = p_AccountID ORDER BY cr.ChildSchoolID, cr.ViewOrder;

    SELECT f.UserDefinedFieldID, f.Label, f.DataClass, f.DefaultValue
    FROM G_UserDefinedField f
    WHERE f.TargetType = 'Parent'
      AND f.SchoolID IN (0, (SELECT a.SchoolID FROM AR_Account a WHERE a.AccountID = p_AccountID))
    ORDER BY f.Label;

    SELECT AccountLedgerRelID, AgencyID, AccountLedgerRelTID
    FROM AR_AccountLedgerRel WHERE AccountID = p_AccountID ORDER BY AccountLedgerRelID;
END$$

-- Two result sets for one payor of the account (p_Rank 0 = primary, 1 = the next): its address
-- (PersonID + 5 columns) and up to 3 phones (PersonID, AreaCode, Phone, type, extension).
CREATE PROCEDURE AR_Account_PayorContact(IN p_AccountID INT, IN p_Rank INT)
BEGIN
    DECLARE v_person INT DEFAULT NULL;
    DECLARE CONTINUE HANDLER FOR NOT FOUND SET v_person = NULL;
    SELECT pr.PersonID INTO v_person FROM AR_AccountPayorRel pr WHERE pr.AccountID = p_AccountID
    ORDER BY pr.SortOrder, pr.AccountPayorRelID LIMIT p_Rank, 1;

    SELECT a.PersonID, a.Address1, a.Address2, a.City, a.Region, a.PostalCode
    FROM G_PersonAddress a WHERE a.PersonID = v_person
    ORDER BY a.isPrimaryPhysical DESC, a.SortOrder, a.AddressID LIMIT 1;

    SELECT ph.PersonID, ph.AreaCode, ph.Phone, IFNULL(t.TypeDescription, '') AS Description,
           ph.Comment AS Extension
    FROM G_PersonPhoneNumber ph LEFT JOIN G_TypesTable t ON t.TypeID = ph.PhoneNumberTID
    WHERE ph.PersonID = v_person ORDER BY ph.SortOrder, ph.PhoneID LIMIT 3;
END$$

-- 13 result sets, read by position (see the callers in Support/AR/Account.vb).
CREATE PROCEDURE AR_Account_Read(IN p_AccountID INT)
BEGIN
    SELECT SchoolID, AccountKey, IsHidden, Comment, Alert FROM AR_Account WHERE AccountID = p_AccountID;
    CALL AR_Account_LoadPayors(p_AccountID);
    CALL AR_Account_ChildSets(p_AccountID);
    CALL AR_Account_LoadTrackingForDisplay(p_AccountID);
    CALL AR_Account_PayorContact(p_AccountID, 0);
    CALL AR_Account_PayorContact(p_AccountID, 1);
END$$

-- One row per account and payor, the primary payor first; PersonName is "First [Middle] Last".
CREATE PROCEDURE AR_Account_WithAllPayorNameBySchoolID(IN p_SchoolID INT)
BEGIN
    SELECT a.AccountID, a.SchoolID, IFNULL(pr.PersonID, 0) AS PersonID, IFNULL(pr.SortOrder, -1) AS SortOrder,
           a.AccountKey, a.Comment, a.Alert,
           IFNULL(CONCAT_WS(' ', p.FirstName, NULLIF(p.MiddleInit, ''), p.LastName), '') AS PersonName,
           a.IsHidden
    FROM AR_Account a
    LEFT JOIN AR_AccountPayorRel pr ON pr.AccountID = a.AccountID
    LEFT JOIN G_Person p ON p.PersonID = pr.PersonID
    WHERE a.SchoolID = p_SchoolID
    ORDER BY a.AccountKey, a.AccountID, pr.SortOrder, pr.AccountPayorRelID;
END$$

CREATE PROCEDURE AR_AccountPayorRel_Insert(IN p_AccountId INT, IN p_PersonId INT, IN p_SortOrder INT)
BEGIN
    INSERT INTO AR_AccountPayorRel (AccountID, PersonID, SortOrder) VALUES (p_AccountId, p_PersonId, IFNULL(p_SortOrder, 0));
    SELECT AccountPayorRelID FROM AR_AccountPayorRel WHERE AccountPayorRelID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_AccountPayorRel_Read(IN p_AccountPayorRelID INT)
BEGIN
    SELECT AccountPayorRelID, AccountID, PersonID, SortOrder FROM AR_AccountPayorRel
    WHERE AccountPayorRelID = p_AccountPayorRelID;
END$$

CREATE PROCEDURE AR_AccountPayorRel_GetByAccountIDPersonID(IN p_AccountID INT, IN p_PersonID INT)
BEGIN
    SELECT AccountPayorRelID, AccountID, PersonID, SortOrder FROM AR_AccountPayorRel
    WHERE AccountID = p_AccountID AND PersonID = p_PersonID ORDER BY SortOrder LIMIT 1;
END$$

-- The primary payor has SortOrder 0; the next one gets MAX + 1.
CREATE PROCEDURE AR_AccountPayorRel_GetNextSortOrderByAccountID(IN p_AccountID INT)
BEGIN
    DECLARE v_next INT;
    SELECT IFNULL(MAX(SortOrder) + 1, 0) INTO v_next FROM AR_AccountPayorRel WHERE AccountID = p_AccountID;
    SELECT v_next AS NextSortOrder;
END$$

CREATE PROCEDURE AR_AccountLedgerRel_Insert(IN p_AccountId INT, IN p_AgencyId INT, IN p_AccountLedgerRelTId INT)
BEGIN
    INSERT INTO AR_AccountLedgerRel (AccountID, AgencyID, AccountLedgerRelTID)
    VALUES (p_AccountId, IFNULL(p_AgencyId, 0), IFNULL(p_AccountLedgerRelTId, 0));
    SELECT AccountLedgerRelID FROM AR_AccountLedgerRel WHERE AccountLedgerRelID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_AccountLedgerRel_Read(IN p_AccountLedgerRelID INT)
BEGIN
    SELECT AccountLedgerRelID, AccountID, AgencyID, AccountLedgerRelTID FROM AR_AccountLedgerRel
    WHERE AccountLedgerRelID = p_AccountLedgerRelID;
END$$

CREATE PROCEDURE AR_AccountChildRel_Insert(IN p_AccountId INT, IN p_ChildSchoolId INT)
BEGIN
    INSERT INTO AR_AccountChildRel (AccountID, ChildSchoolID) VALUES (p_AccountId, p_ChildSchoolId);
    SELECT AccountChildRelID FROM AR_AccountChildRel WHERE AccountChildRelID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_AccountChildRel_ReadByAccountIDChildSchoolID(IN p_AccountID INT, IN p_ChildSchoolID INT)
BEGIN
    SELECT AccountChildRelID, AccountID, ChildSchoolID FROM AR_AccountChildRel
    WHERE AccountID = p_AccountID AND ChildSchoolID = p_ChildSchoolID ORDER BY AccountChildRelID LIMIT 1;
END$$

-- Children ----------------------------------------------------------------------------------------

CREATE PROCEDURE AR_ChildRel_Insert(IN p_ChildSchoolId INT, IN p_PersonId INT, IN p_ChildRelTId INT,
    IN p_IsLivesWith BOOLEAN, IN p_IsEmergency BOOLEAN, IN p_IsPickup BOOLEAN, IN p_ViewOrder INT,
    IN p_PUSortOrder INT)
BEGIN
    INSERT INTO AR_ChildRel (ChildSchoolID, PersonID, ChildRelTID, IsLivesWith, IsEmergency, IsPickup,
                             ViewOrder, PUSortOrder)
    VALUES (p_ChildSchoolId, p_PersonId, IFNULL(p_ChildRelTId, 0), IFNULL(p_IsLivesWith, 0),
            IFNULL(p_IsEmergency, 0), IFNULL(p_IsPickup, 0), IFNULL(p_ViewOrder, 0), IFNULL(p_PUSortOrder, 999999));
    SELECT ChildRelID FROM AR_ChildRel WHERE ChildRelID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_ChildRel_Read(IN p_ChildRelID INT)
BEGIN
    SELECT ChildRelID, ChildSchoolID, PersonID, ChildRelTID, IsLivesWith, IsEmergency, IsPickup,
           ViewOrder, PUSortOrder
    FROM AR_ChildRel WHERE ChildRelID = p_ChildRelID;
END$$

CREATE PROCEDURE AR_ChildRel_GetCountByPersonIDChildSchoolID(IN p_PersonID INT, IN p_ChildSchoolID INT)
BEGIN
    DECLARE v_count INT;
    SELECT COUNT(*) INTO v_count FROM AR_ChildRel WHERE PersonID = p_PersonID AND ChildSchoolID = p_ChildSchoolID;
    SELECT v_count AS RelCount;
END$$

CREATE PROCEDURE AR_ChildSchool_GetChildSchoolID(IN p_SchoolID INT, IN p_PersonID INT)
BEGIN
    SELECT ChildSchoolID FROM AR_ChildSchool WHERE SchoolID = p_SchoolID AND PersonID = p_PersonID;
END$$

CREATE PROCEDURE AR_ChildSchool_GetChildSchoolByPersonIDSchoolID(IN p_SchoolID INT, IN p_PersonID INT)
BEGIN
    SELECT ChildSchoolID, SchoolID, PersonID, FoodStatusID, PrimaryWorkAreaID
    FROM AR_ChildSchool WHERE SchoolID = p_SchoolID AND PersonID = p_PersonID;
END$$

CREATE PROCEDURE AR_ChildSchool_InsertWithPrimaryWorkArea(IN p_SchoolId INT, IN p_PersonId INT,
    IN p_PrimaryWorkAreaID INT)
BEGIN
    INSERT INTO AR_ChildSchool (SchoolID, PersonID, PrimaryWorkAreaID)
    VALUES (p_SchoolId, p_PersonId, IFNULL(p_PrimaryWorkAreaID, 0));
    SELECT ChildSchoolID FROM AR_ChildSchool WHERE ChildSchoolID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_ChildSchool_Insert(IN p_SchoolId INT, IN p_PersonId INT)
BEGIN
    CALL AR_ChildSchool_InsertWithPrimaryWorkArea(p_SchoolId, p_PersonId, 0);
END$$

-- The start of the enrolment in effect now; no row when the child is not enrolled today.
CREATE PROCEDURE AR_ChildSchool_GetCurrentEnrollmentDate(IN p_ChildSchoolID INT)
BEGIN
    SELECT StartDate FROM AR_Enrollment
    WHERE ChildSchoolID = p_ChildSchoolID AND StartDate <= NOW() AND EndDate >= NOW()
    ORDER BY StartDate DESC LIMIT 1;
END$$

CREATE PROCEDURE AR_ChildSchool_Read(IN p_ChildSchoolID INT)
BEGIN
    SELECT ChildSchoolID, SchoolID, PersonID, FoodStatusID, PrimaryWorkAreaID
    FROM AR_ChildSchool WHERE ChildSchoolID = p_ChildSchoolID;
END$$

CREATE PROCEDURE AR_ChildSchool_Update(IN p_ChildSchoolId INT, IN p_SchoolId INT, IN p_PersonId INT,
    IN p_FoodStatusId INT, IN p_PrimaryWorkAreaId INT, IN p_originalSchoolId INT, IN p_originalPersonId INT,
    IN p_originalFoodStatusId INT, IN p_originalPrimaryWorkAreaId INT)
BEGIN
    UPDATE AR_ChildSchool
    SET SchoolID = p_SchoolId, PersonID = p_PersonId, FoodStatusID = IFNULL(p_FoodStatusId, 0),
        PrimaryWorkAreaID = IFNULL(p_PrimaryWorkAreaId, 0)
    WHERE ChildSchoolID = p_ChildSchoolId AND SchoolID <=> p_originalSchoolId
      AND PersonID <=> p_originalPersonId AND FoodStatusID <=> p_originalFoodStatusId
      AND PrimaryWorkAreaID <=> p_originalPrimaryWorkAreaId;
END$$

-- 7 result sets: the six of AR_Account_ChildSets, then the upcoming-birthday window in days.
CREATE PROCEDURE AR_ChildSchool_GetInfoByAccountID(IN p_AccountID INT)
BEGIN
    DECLARE v_days INT DEFAULT NULL;
    DECLARE CONTINUE HANDLER FOR NOT FOUND SET v_days = NULL;
    CALL AR_Account_ChildSets(p_AccountID);
    SELECT CAST(Value AS INT) INTO v_days FROM G_OptionsDefault
    WHERE Description = 'UpcomingBirthdayDays' AND Value REGEXP '^[0-9]+$';
    -- No option row gives an empty set, and the caller then uses 30 days.
    SELECT v_days AS BirthdayWindowDays FROM DUAL WHERE v_days IS NOT NULL;
END$$

-- Classrooms (work areas) -------------------------------------------------------------------------

CREATE PROCEDURE AR_Classroom_GetAllInfoBySchoolID(IN p_SchoolID INT)
BEGIN
    SELECT WorkAreaID, SchoolID, WorkAreaName, ChildTeacherRatio, MaxChildren, InMinute, OutMinute,
           SortOrder AS ClassroomSortOrder, isActive
    FROM AR_Classroom WHERE SchoolID = p_SchoolID ORDER BY SortOrder, WorkAreaName, WorkAreaID;
END$$

CREATE PROCEDURE AR_Classroom_Read(IN p_WorkAreaID INT)
BEGIN
    SELECT WorkAreaID, SchoolID, WorkAreaName, ChildTeacherRatio, MaxChildren, SortOrder, InMinute,
           OutMinute, isActive
    FROM AR_Classroom WHERE WorkAreaID = p_WorkAreaID;
END$$

-- Enrolments --------------------------------------------------------------------------------------

CREATE PROCEDURE AR_Enrollment_Insert(IN p_ChildSchoolId INT, IN p_StartDate DATETIME, IN p_EndDate DATETIME,
    IN p_EnrollmentStatusTId INT)
BEGIN
    INSERT INTO AR_Enrollment (ChildSchoolID, StartDate, EndDate, EnrollmentStatusTID)
    VALUES (p_ChildSchoolId, p_StartDate, IFNULL(p_EndDate, '2070-12-31 23:59:00'), p_EnrollmentStatusTId);
    SELECT EnrollmentID FROM AR_Enrollment WHERE EnrollmentID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_Enrollment_Read(IN p_EnrollmentId INT)
BEGIN
    SELECT EnrollmentID, ChildSchoolID, StartDate, EndDate, EnrollmentStatusTID
    FROM AR_Enrollment WHERE EnrollmentID = p_EnrollmentId;
END$$

CREATE PROCEDURE AR_Enrollment_Update(IN p_EnrollmentId INT, IN p_ChildSchoolId INT, IN p_StartDate DATETIME,
    IN p_EndDate DATETIME, IN p_EnrollmentStatusTId INT, IN p_originalChildSchoolId INT,
    IN p_originalStartDate DATETIME, IN p_originalEndDate DATETIME, IN p_originalEnrollmentStatusTId INT)
BEGIN
    UPDATE AR_Enrollment
    SET ChildSchoolID = p_ChildSchoolId, StartDate = p_StartDate,
        EndDate = IFNULL(p_EndDate, '2070-12-31 23:59:00'), EnrollmentStatusTID = p_EnrollmentStatusTId
    WHERE EnrollmentID = p_EnrollmentId AND ChildSchoolID <=> p_originalChildSchoolId
      AND StartDate <=> p_originalStartDate AND EndDate <=> p_originalEndDate
      AND EnrollmentStatusTID <=> p_originalEnrollmentStatusTId;
END$$

CREATE PROCEDURE AR_Enrollment_LoadAllByChildSchoolID(IN p_ChildSchoolId INT)
BEGIN
    SELECT EnrollmentID, ChildSchoolID, StartDate, EndDate, EnrollmentStatusTID
    FROM AR_Enrollment WHERE ChildSchoolID = p_ChildSchoolId ORDER BY StartDate, EnrollmentID;
END$$

CREATE PROCEDURE AR_Enrollment_LoadByChildSchoolID_EnrollDateDESC(IN p_ChildSchoolId INT)
BEGIN
    SELECT EnrollmentID, ChildSchoolID, StartDate, EndDate, EnrollmentStatusTID
    FROM AR_Enrollment WHERE ChildSchoolID = p_ChildSchoolId ORDER BY StartDate DESC, EnrollmentID DESC;
END$$

-- Log tables --------------------------------------------------------------------------------------

CREATE PROCEDURE AR_LogTableAccount_Insert(IN p_AccountId INT, IN p_CommentDate DATETIME,
    IN p_OriginalDate DATETIME, IN p_LogSheetTID INT, IN p_IsRestricted BOOLEAN, IN p_Comment VARCHAR(4000),
    IN p_ZalneVelUserId INT)
BEGIN
    INSERT INTO AR_LogTableAccount (AccountID, CommentDate, OriginalDate, LogSheetTID, IsRestricted, Comment,
                                    ZalneVelUserID)
    VALUES (p_AccountId, IFNULL(p_CommentDate, NOW()), IFNULL(p_OriginalDate, NOW()), IFNULL(p_LogSheetTID, 0),
            IFNULL(p_IsRestricted, 0), IFNULL(p_Comment, ''), IFNULL(p_ZalneVelUserId, 0));
    SELECT LogTableAccountID FROM AR_LogTableAccount WHERE LogTableAccountID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_LogTableAccount_Read(IN p_LogTableAccountId INT)
BEGIN
    SELECT LogTableAccountID, AccountID AS AccountId, CommentDate, OriginalDate, LogSheetTID, IsRestricted,
           Comment, ZalneVelUserID AS ZalneVelUserId
    FROM AR_LogTableAccount WHERE LogTableAccountID = p_LogTableAccountId;
END$$

CREATE PROCEDURE AR_LogTableAccount_Update(IN p_LogTableAccountId INT, IN p_AccountId INT,
    IN p_CommentDate DATETIME, IN p_OriginalDate DATETIME, IN p_LogSheetTID INT, IN p_IsRestricted BOOLEAN,
    IN p_Comment VARCHAR(4000), IN p_ZalneVelUserId INT)
BEGIN
    UPDATE AR_LogTableAccount
    SET AccountID = p_AccountId, CommentDate = IFNULL(p_CommentDate, CommentDate),
        OriginalDate = IFNULL(p_OriginalDate, OriginalDate), LogSheetTID = IFNULL(p_LogSheetTID, 0),
        IsRestricted = IFNULL(p_IsRestricted, 0), Comment = IFNULL(p_Comment, ''),
        ZalneVelUserID = IFNULL(p_ZalneVelUserId, 0)
    WHERE LogTableAccountID = p_LogTableAccountId;
END$$

CREATE PROCEDURE AR_LogTableAccount_Delete(IN p_LogTableAccountId INT)
BEGIN
    DELETE FROM AR_LogTableAccount WHERE LogTableAccountID = p_LogTableAccountId;
END$$

CREATE PROCEDURE AR_LogTableChild_Insert(IN p_ChildSchoolId INT, IN p_CommentDate DATETIME,
    IN p_OriginalDate DATETIME, IN p_LogSheetTID INT, IN p_IsRestricted BOOLEAN, IN p_Comment VARCHAR(4000),
    IN p_ZalneVelUserId INT)
BEGIN
    INSERT INTO AR_LogTableChild (ChildSchoolID, CommentDate, OriginalDate, LogSheetTID, IsRestricted, Comment,
                                  ZalneVelUserID)
    VALUES (p_ChildSchoolId, IFNULL(p_CommentDate, NOW()), IFNULL(p_OriginalDate, NOW()), IFNULL(p_LogSheetTID, 0),
            IFNULL(p_IsRestricted, 0), IFNULL(p_Comment, ''), IFNULL(p_ZalneVelUserId, 0));
    SELECT LogTableChildID FROM AR_LogTableChild WHERE LogTableChildID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_LogTableChild_Read(IN p_LogTableChildId INT)
BEGIN
    SELECT LogTableChildID, ChildSchoolID AS ChildSchoolId, CommentDate, OriginalDate, LogSheetTID, IsRestricted,
           Comment, ZalneVelUserID AS ZalneVelUserId
    FROM AR_LogTableChild WHERE LogTableChildID = p_LogTableChildId;
END$$

CREATE PROCEDURE AR_LogTableChild_Update(IN p_LogTableChildId INT, IN p_ChildSchoolId INT,
    IN p_CommentDate DATETIME, IN p_OriginalDate DATETIME, IN p_LogSheetTID INT, IN p_IsRestricted BOOLEAN,
    IN p_Comment VARCHAR(4000), IN p_ZalneVelUserId INT)
BEGIN
    UPDATE AR_LogTableChild
    SET ChildSchoolID = p_ChildSchoolId, CommentDate = IFNULL(p_CommentDate, CommentDate),
        OriginalDate = IFNULL(p_OriginalDate, OriginalDate), LogSheetTID = IFNULL(p_LogSheetTID, 0),
        IsRestricted = IFNULL(p_IsRestricted, 0), Comment = IFNULL(p_Comment, ''),
        ZalneVelUserID = IFNULL(p_ZalneVelUserId, 0)
    WHERE LogTableChildID = p_LogTableChildId;
END$$

CREATE PROCEDURE AR_LogTableChild_Delete(IN p_LogTableChildId INT)
BEGIN
    DELETE FROM AR_LogTableChild WHERE LogTableChildID = p_LogTableChildId;
END$$

-- Documents ---------------------------------------------------------------------------------------

CREATE PROCEDURE AR_AccountDocument_LoadAccountDocument(IN p_AccountID INT)
BEGIN
    SELECT d.AccountDocumentID, d.AccountID, IFNULL(a.AccountKey, '') AS AccountKey, d.AccountDocument
    FROM AR_AccountDocument d LEFT JOIN AR_Account a ON a.AccountID = d.AccountID
    WHERE d.AccountID = p_AccountID ORDER BY d.AccountDocumentID;
END$$

CREATE PROCEDURE AR_AccountDocument_Read(IN p_AccountDocumentID INT)
BEGIN
    SELECT d.AccountDocumentID, d.AccountID, IFNULL(a.AccountKey, '') AS AccountKey, d.AccountDocument
    FROM AR_AccountDocument d LEFT JOIN AR_Account a ON a.AccountID = d.AccountID
    WHERE d.AccountDocumentID = p_AccountDocumentID;
END$$

CREATE PROCEDURE AR_AccountDocument_Insert(IN p_AccountID INT, IN p_AccountDocument LONGBLOB)
BEGIN
    INSERT INTO AR_AccountDocument (AccountID, AccountDocument) VALUES (p_AccountID, p_AccountDocument);
    SELECT AccountDocumentID FROM AR_AccountDocument WHERE AccountDocumentID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_AccountDocument_Update(IN p_AccountDocumentID INT, IN p_AccountID INT,
    IN p_AccountDocument LONGBLOB)
BEGIN
    UPDATE AR_AccountDocument SET AccountID = p_AccountID, AccountDocument = p_AccountDocument
    WHERE AccountDocumentID = p_AccountDocumentID;
END$$

CREATE PROCEDURE AR_AccountDocument_Delete(IN p_AccountDocumentID INT)
BEGIN
    DELETE FROM AR_AccountDocument WHERE AccountDocumentID = p_AccountDocumentID;
END$$

CREATE PROCEDURE AR_ChildDocument_LoadChildDocument(IN p_ChildSchoolID INT)
BEGIN
    SELECT d.ChildDocumentID, d.ChildSchoolID, IFNULL(CONCAT_WS(' ', p.FirstName, p.LastName), '') AS ChildName,
           d.ChildDocument
    FROM AR_ChildDocument d
    LEFT JOIN AR_ChildSchool cs ON cs.ChildSchoolID = d.ChildSchoolID
    LEFT JOIN G_Person p ON p.PersonID = cs.PersonID
    WHERE d.ChildSchoolID = p_ChildSchoolID ORDER BY d.ChildDocumentID;
END$$

CREATE PROCEDURE AR_ChildDocument_Read(IN p_ChildDocumentID INT)
BEGIN
    SELECT d.ChildDocumentID, d.ChildSchoolID, IFNULL(CONCAT_WS(' ', p.FirstName, p.LastName), '') AS ChildName,
           d.ChildDocument
    FROM AR_ChildDocument d
    LEFT JOIN AR_ChildSchool cs ON cs.ChildSchoolID = d.ChildSchoolID
    LEFT JOIN G_Person p ON p.PersonID = cs.PersonID
    WHERE d.ChildDocumentID = p_ChildDocumentID;
END$$

CREATE PROCEDURE AR_ChildDocument_Insert(IN p_ChildSchoolID INT, IN p_ChildDocument LONGBLOB)
BEGIN
    INSERT INTO AR_ChildDocument (ChildSchoolID, ChildDocument) VALUES (p_ChildSchoolID, p_ChildDocument);
    SELECT ChildDocumentID FROM AR_ChildDocument WHERE ChildDocumentID = LAST_INSERT_ID();
END$$

CREATE PROCEDURE AR_ChildDocument_Update(IN p_ChildDocumentID INT, IN p_ChildSchoolID INT,
    IN p_ChildDocument LONGBLOB)
BEGIN
    UPDATE AR_ChildDocument SET ChildSchoolID = p_ChildSchoolID, ChildDocument = p_ChildDocument
    WHERE ChildDocumentID = p_ChildDocumentID;
END$$

CREATE PROCEDURE AR_ChildDocument_Delete(IN p_ChildDocumentID INT)
BEGIN
    DELETE FROM AR_ChildDocument WHERE ChildDocumentID = p_ChildDocumentID;
END$$

-- CRM mappings ------------------------------------------------------------------------------------

CREATE PROCEDURE CRM_SchoolMapping_Read(IN p_SchoolID INT)
BEGIN
    SELECT m.SchoolID, m.CRMLocationsID, IFNULL(l.CRMLocationName, '') AS CRMLocationName
    FROM CRM_SchoolMapping m LEFT JOIN CRM_Locations l ON l.CRMLocationsID = m.CRMLocationsID
    WHERE m.SchoolID = p_SchoolID;
END$$

-- One mapping per school: a second insert for a school replaces its location.
CREATE PROCEDURE CRM_SchoolMapping_Insert(IN p_SchoolID INT, IN p_CRMLocationsId VARCHAR(100))
BEGIN
    INSERT INTO CRM_SchoolMapping (SchoolID, CRMLocationsID) VALUES (p_SchoolID, IFNULL(p_CRMLocationsId, ''))
    ON DUPLICATE KEY UPDATE CRMLocationsID = IFNULL(p_CRMLocationsId, '');
END$$

CREATE PROCEDURE CRM_SchoolMapping_DeleteAll()
BEGIN
    DELETE FROM CRM_SchoolMapping;
END$$

-- Every school, mapped or not; CRMLocationID is '' for an unmapped school.
CREATE PROCEDURE CRM_ReadAllSchoolsWithCRMMapping()
BEGIN
    SELECT s.SchoolID, s.SchoolName, IFNULL(m.CRMLocationsID, '') AS CRMLocationID
    FROM G_Schools s LEFT JOIN CRM_SchoolMapping m ON m.SchoolID = s.SchoolID
    ORDER BY s.SortOrder, s.SchoolName, s.SchoolID;
END$$

CREATE PROCEDURE CRM_Locations_ReadAll()
BEGIN
    SELECT CRMLocationsID, CRMLocationName FROM CRM_Locations ORDER BY CRMLocationName, CRMLocationsID;
END$$

CREATE PROCEDURE CRM_Locations_DeleteAndSchoolMapping(IN p_CRMLocationsID VARCHAR(100))
BEGIN
    DELETE FROM CRM_SchoolMapping WHERE CRMLocationsID = p_CRMLocationsID;
    DELETE FROM CRM_Locations WHERE CRMLocationsID = p_CRMLocationsID;
END$$

-- Insert or rename; REPLACE always reports at least one row.
CREATE PROCEDURE CRM_Locations_Save(IN p_CRMLocationsID VARCHAR(100), IN p_CRMLocationName VARCHAR(255))
BEGIN
    REPLACE INTO CRM_Locations (CRMLocationsID, CRMLocationName) VALUES (p_CRMLocationsID, IFNULL(p_CRMLocationName, ''));
END$$

CREATE PROCEDURE CRM_Locations_Delete(IN p_CRMLocationsID VARCHAR(100))
BEGIN
    DELETE FROM CRM_Locations WHERE CRMLocationsID = p_CRMLocationsID;
END$$

CREATE PROCEDURE CRM_Locations_Insert(IN p_CRMLocationName VARCHAR(255), IN p_CRMLocationsID VARCHAR(100))
BEGIN
    INSERT INTO CRM_Locations (CRMLocationsID, CRMLocationName) VALUES (p_CRMLocationsID, IFNULL(p_CRMLocationName, ''));
    SELECT p_CRMLocationsID AS CRMLocationsID;
END$$

CREATE PROCEDURE CRM_Locations_Read(IN p_CRMLocationsID VARCHAR(100))
BEGIN
    SELECT CRMLocationsID, CRMLocationName FROM CRM_Locations WHERE CRMLocationsID = p_CRMLocationsID;
END$$

CREATE PROCEDURE CRM_Locations_Update(IN p_CRMLocationsId VARCHAR(100), IN p_CRMLocationName VARCHAR(255))
BEGIN
    UPDATE CRM_Locations SET CRMLocationName = IFNULL(p_CRMLocationName, '') WHERE CRMLocationsID = p_CRMLocationsId;
END$$

-- One row per enrollment status (active ones, plus any mapped): unmapped statuses come with
-- CRMStatusMappingId, CRMStatusId and CRMReasonId -1, so the mapping screen can list and add them.
CREATE PROCEDURE CRM_StatusMapping_ReadAll()
BEGIN
    SELECT IFNULL(m.CRMStatusMappingId, -1) AS CRMStatusMappingId, t.TypeID AS EnrollmentStatusTID,
           IFNULL(m.CRMStatusId, -1) AS CRMStatusId, IFNULL(m.CRMReasonId, -1) AS CRMReasonId,
           t.TypeDescription AS ZalnevelEnrollmentStatus
    FROM G_TypesTable t LEFT JOIN CRM_StatusMapping m ON m.EnrollmentStatusTID = t.TypeID
    WHERE t.GroupName = 'EnrollmentStatus' AND (t.Active = 1 OR m.CRMStatusMappingId IS NOT NULL)
    ORDER BY t.SortOrder, t.TypeDescription;
END$$

CREATE PROCEDURE CRM_StatusMapping_Insert(IN p_EnrollmentStatusTID INT, IN p_CRMStatusId INT, IN p_CRMReasonId INT)
BEGIN
    INSERT INTO CRM_StatusMapping (EnrollmentStatusTID, CRMStatusId, CRMReasonId)
    VALUES (p_EnrollmentStatusTID, IFNULL(p_CRMStatusId, -1), IFNULL(p_CRMReasonId, -1));
    SELECT CRMStatusMappingId FROM CRM_StatusMapping WHERE CRMStatusMappingId = LAST_INSERT_ID();
END$$

CREATE PROCEDURE CRM_StatusMapping_Update(IN p_CRMStatusMappingId INT, IN p_EnrollmentStatusTID INT,
    IN p_CRMStatusId INT, IN p_CRMReasonId INT)
BEGIN
    UPDATE CRM_StatusMapping
    SET EnrollmentStatusTID = p_EnrollmentStatusTID, CRMStatusId = IFNULL(p_CRMStatusId, -1),
        CRMReasonId = IFNULL(p_CRMReasonId, -1)
    WHERE CRMStatusMappingId = p_CRMStatusMappingId;
END$$

CREATE PROCEDURE CRM_UpdateCRMIntegrationID(IN p_OptionsDefaultID INT, IN p_IntegrationID VARCHAR(4000))
BEGIN
    UPDATE G_OptionsDefault SET Value = IFNULL(p_IntegrationID, '') WHERE OptionsDefaultID = p_OptionsDefaultID;
END$$

DELIMITER ;
