-- Stand-in for the host system's reference rows: one school, its classrooms, the type tables,
-- states, options and two users. No CRM credentials or mappings (the program makes those).

INSERT INTO ExtendedProperties (Name, Value) VALUES
    ('VER', '10.3.22088.2'),
    ('IKN', 'TLM-0001-5001-LOCAL');

INSERT INTO G_Regions (RegionID, RegionName) VALUES (1, 'Central Region');

INSERT INTO G_Schools (SchoolID, RegionID, Code, Director, EmailAddress, SchoolName, Address1, Address2,
                       City, Region, PostalCode, AreaCode1, PhoneNumber1, AreaCode2, PhoneNumber2,
                       AreaCodeFax, FaxNumber, SortOrder, Logo, BAMID)
VALUES (1, 1, 'SDLC', 'Dana Morgan', 'office@sunnydays.example', 'Sunny Days Learning Center',
        '120 Maple Avenue', 'Suite 4', 'Springfield', 'IL', '62701', '217', '555-0140', '217', '555-0141',
        '217', '555-0149', 1, NULL, 5001);

-- Open Monday to Friday, 6:30 to 18:30.
INSERT INTO G_SchoolHours (SchoolID, DayOfWeek, OpenMinute, CloseMinute) VALUES
    (1, 1, 390, 1110), (1, 2, 390, 1110), (1, 3, 390, 1110), (1, 4, 390, 1110), (1, 5, 390, 1110);

INSERT INTO G_MealTypes (MealTypeID, Abbreviation, Description) VALUES
    (1, 'BK', 'Breakfast'), (2, 'LU', 'Lunch'), (3, 'PM', 'Afternoon Snack');
INSERT INTO G_SchoolMealTypes (SchoolID, MealTypeID) VALUES (1, 1), (1, 2), (1, 3);

INSERT INTO AR_Classroom (WorkAreaID, SchoolID, WorkAreaName, ChildTeacherRatio, MaxChildren, InMinute,
                          OutMinute, SortOrder, isActive) VALUES
    (1, 1, 'Infants', 4.0000, 8, 390, 1110, 1, 1),
    (2, 1, 'Toddlers', 6.0000, 12, 390, 1110, 2, 1),
    (3, 1, 'Preschool', 10.0000, 20, 420, 1080, 3, 1);

-- Type tables: ids are assigned, descriptions are unique within a group.
INSERT INTO G_TypesTable (TypeID, GroupName, TypeDescription, SortOrder, Comment, Active, SysItem) VALUES
    (1, 'UserGroup', 'System Supervisor', 1, '', 1, 1),
    (2, 'UserGroup', 'Teacher', 2, '', 1, 0),
    (10, 'PhoneNumber', 'Home', 1, '', 1, 1),
    (11, 'PhoneNumber', 'Work', 2, '', 1, 0),
    (12, 'PhoneNumber', 'Cell', 3, '', 1, 0),
    (13, 'PhoneNumber', 'Fax', 4, '', 1, 0),
    (20, 'ChildRel', 'Mother', 1, '', 1, 0),
    (21, 'ChildRel', 'Father', 2, '', 1, 0),
    (22, 'ChildRel', 'Grandmother', 3, '', 1, 0),
    (23, 'ChildRel', 'Grandfather', 4, '', 1, 0),
    (24, 'ChildRel', 'Guardian', 5, '', 1, 0),
    (25, 'ChildRel', 'Other', 6, '', 1, 0),
    (30, 'EnrollmentStatus', 'Enrolled', 1, '', 1, 1),
    (31, 'EnrollmentStatus', 'Wait List', 2, '', 1, 0),
    (32, 'EnrollmentStatus', 'Withdrawn', 3, '', 1, 0),
    (33, 'EnrollmentStatus', 'Graduated', 4, '', 1, 0),
    (40, 'LogSheetChild', 'Enrollment', 1, '', 1, 0),
    (41, 'LogSheetChild', 'General', 2, '', 1, 0),
    (42, 'LogSheetChild', 'Medical', 3, '', 1, 0);

INSERT INTO G_StateList (Abbreviation, LongName, Active) VALUES
    ('AL', 'Alabama', 1), ('AK', 'Alaska', 1), ('AZ', 'Arizona', 1), ('AR', 'Arkansas', 1),
    ('CA', 'California', 1), ('CO', 'Colorado', 1), ('CT', 'Connecticut', 1), ('DE', 'Delaware', 1),
    ('DC', 'District of Columbia', 1), ('FL', 'Florida', 1), ('GA', 'Georgia', 1),
    ('HI', 'Hawaii', 1), ('ID', 'Idaho', 1), ('IL', 'Illinois', 1), ('IN', 'Indiana', 1),
    ('IA', 'Iowa', 1), ('KS', 'Kansas', 1), ('KY', 'Kentucky', 1), ('LA', 'Louisiana', 1),
    ('ME', 'Maine', 1), ('MD', 'Maryland', 1), ('MA', 'Massachusetts', 1), ('MI', 'Michigan', 1),
    ('MN', 'Minnesota', 1), ('MS', 'Mississippi', 1), ('MO', 'Missouri', 1), ('MT', 'Montana', 1),
    ('NE', 'Nebraska', 1), ('NV', 'Nevada', 1), ('NH', 'New Hampshire', 1), ('NJ', 'New Jersey', 1),
    ('NM', 'New Mexico', 1), ('NY', 'New York', 1), ('NC', 'North Carolina', 1),
    ('ND', 'North Dakota', 1), ('OH', 'Ohio', 1), ('OK', 'Oklahoma', 1), ('OR', 'Oregon', 1),
    ('PA', 'Pennsylvania', 1), ('RI', 'Rhode Island', 1), ('SC', 'South Carolina', 1),
    ('SD', 'South Dakota', 1), ('TN', 'Tennessee', 1), ('TX', 'Texas', 1), ('UT', 'Utah', 1),
    ('VT', 'Vermont', 1), ('VA', 'Virginia', 1), ('WA', 'Washington', 1),
    ('WV', 'West Virginia', 1), ('WI', 'Wisconsin', 1), ('WY', 'Wyoming', 1);

INSERT INTO G_OptionsDefault (Description, Value, ToolTip, Sys) VALUES
    ('AddressFormat', 'USA', 'Address captions: USA or International', 0),
    ('ChildMaxAge', '12', 'Oldest age, in years, that counts as a child', 0),
    ('AddressMapEngine', 'Bing', 'Map engine for addresses: Bing, Google or MapQuest', 0),
    ('CRMEnrollmentDaysBack', '30', 'Days of enrollment changes sent to the CRM', 0),
    ('CRMOrganizationID', '', 'CRM organization id', 1),
    ('UpcomingBirthdayDays', '30', 'Days ahead that count as an upcoming birthday', 0);

-- The users' people, then the users (1: System Supervisor, 2: Teacher).
INSERT INTO G_Person (PersonID, FirstName, MiddleInit, LastName, DOB, Gender, Email) VALUES
    (1, 'Dana', '', 'Morgan', '1978-04-12', 'F', 'dana.morgan@sunnydays.example'),
    (2, 'Lee', '', 'Parker', '1990-09-30', 'M', 'lee.parker@sunnydays.example');

INSERT INTO G_ZalneVelUser (ZalneVelUserID, Title, Identifier, UserName, PersonID, UserGroupTID, IsActive) VALUES
    (1, 'Director', 'DM', 'dmorgan', 1, 1, 1),
    (2, 'Teacher', 'LP', 'lparker', 2, 2, 1);
