' Builds SQLite statements as plain strings for a local database that holds product keys,
' settings, the preparer record, filing deadlines and a domain list; nothing here runs SQL, so
' each caller executes the returned text. The probe queries IsExistedVersion and
' IsExistedOptionToEfile select a single column, which makes SQLite raise a no-such-column error
' on an older schema. The matching Create method then rebuilds that table with the column added.
' Both rebuild scripts copy the table into sqlitestudio_temp_table, drop and recreate it, copy the
' rows back with a fixed value for the new column, and drop the copy. The seed scripts empty their
' table and delete its sqlite_sequence entry before inserting fixed rows.
Partial Public Class QueryBuilder
    ''' <summary>
    ''' ALTER TABLE ADD COLUMN gives every existing row 'No' through the DEFAULT clause. Running it
    ''' on a table that already has IsAvailableQA makes SQLite reject the ALTER with a duplicate
    ''' column error.
    ''' </summary>
    Public Shared Function AddQaColumn() As String
        Return "BEGIN TRANSACTION;
                ALTER TABLE SoftwareProductKey ADD COLUMN IsAvailableQA NCHAR(3) DEFAULT 'No';
                COMMIT;"
    End Function
    ''' <summary>
    ''' Replaces every SoftwareProductKey row with thirteen fixed rows: five for LSL, six for TR and
    ''' two for ACA. Deleting the table's sqlite_sequence entry resets any AUTOINCREMENT counter,
    ''' and each INSERT also gives an explicit Id from 1 to 13, so the final Ids do not depend on
    ''' the counter. Every row names IsAvailableQA and sets it to 'Yes', so AddQaColumn must have
    ''' run first or the INSERTs fail on an unknown column.
    ''' </summary>
    Public Shared Function InsertNewProductKeys() As String
        Return "BEGIN TRANSACTION;
               DELETE FROM SoftwareProductKey;
               DELETE from sqlite_sequence where name='SoftwareProductKey';
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (1, 'XXXX XX01 DM25', 'Retail Partner A', 'main.filing.example', 'LSL', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (2, 'XXXX XX02 DX25', 'Retail Partner B', 'partner-b.filing.example', 'LSL', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (3, 'XXXX XX03 DL25', 'Direct Store', 'main.filing.example', 'LSL', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (4, 'XXXX XX04 TV25', 'Retail Partner D', 'main.filing.example', 'LSL', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (5, 'XXXX XX05 TEST', 'Testsite LSL', 'testsite.filing.example', 'LSL', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (6, 'XXXX XX06 DM25', 'Retail Partner A', 'main.filing.example', 'TR', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (7, 'XXXX XX07 DX25', 'Retail Partner B', 'partner-b.filing.example', 'TR', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (8, 'XXXX XX08 DL25', 'Direct Store', 'main.filing.example', 'TR', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (9, 'XXXX XX09 BS25', 'Retail Partner C', 'partner-c.filing.example', 'TR', 'Yes');     
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (10, 'XXXX XX10 TV25', 'Retail Partner D', 'main.filing.example', 'TR', 'Yes');  
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (11, 'XXXX XX11 TEST', 'Testsite TR', 'testsite.filing.example', 'TR', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (12, 'XXXX XX12 AC25', 'Direct Store', 'main.filing.example', 'ACA', 'Yes');
               INSERT Into SoftwareProductKey (Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle, IsAvailableQA) values (13, 'XXXX XX13 TEST', 'Testsite ACA', 'testsite.filing.example', 'ACA', 'Yes');
               COMMIT;"
    End Function
    ''' <summary>
    ''' Returns the same text as GetTitleVersion. On a Setting table that lacks TitleVersion, SQLite
    ''' raises an error instead of returning rows, and CreateTitleVersionInSetting is the script
    ''' that adds the column.
    ''' </summary>
    Public Shared Function IsExistedVersion() As String
        Return "Select TitleVersion from Setting;"
    End Function
    Public Shared Function CreateTitleVersionInSetting() As String
        Return "BEGIN TRANSACTION;
			PRAGMA foreign_keys = 0;
			CREATE TABLE sqlitestudio_temp_table AS SELECT * FROM Setting;
			DROP TABLE Setting;
			CREATE TABLE Setting (
				Id                         INTEGER       PRIMARY KEY NOT NULL,
				SoftwareId                 INT,
				SoftwareTitle              VARCHAR (50)  COLLATE NOCASE,
				PriorVersion_DirectoryName VARCHAR (300) COLLATE NOCASE,
				Status                     VARCHAR (20)  COLLATE NOCASE,
				TitleVersion               VARCHAR (10)  COLLATE NOCASE);
			INSERT INTO Setting (Id, SoftwareId, SoftwareTitle, PriorVersion_DirectoryName, Status, TitleVersion)
								SELECT Id, SoftwareId, SoftwareTitle, PriorVersion_DirectoryName, Status, '24.1.0.0'
								  FROM sqlitestudio_temp_table;
			DROP TABLE sqlitestudio_temp_table;
			PRAGMA foreign_keys = 1;
			COMMIT;"
    End Function
    ''' <summary>
    ''' Returns TitleVersion for every Setting row with no ORDER BY, so when the table has several
    ''' rows, the order they come back in is up to SQLite.
    ''' </summary>
    Public Shared Function GetTitleVersion() As String
        Return "Select TitleVersion from Setting;"
    End Function
    Public Shared Function RemoveDelawareDirectStateFiling() As String
        Return Nothing
    End Function
    ''' <summary>
    ''' Concatenates the title into an INSERT and doubles each single quote so the value stays
    ''' inside its SQL literal; for example, A'B becomes A''B. ProductKey is given '' because the
    ''' rebuilt Preparer declares it NOT NULL. The row gets PreparerEntityId 1, with
    ''' IsAccountCreated and IsRegistered False and the other six flags True. Id is omitted so
    ''' AUTOINCREMENT assigns it, and unnamed columns such as OptionToEfile, InstallGuid and IsUsed
    ''' are left NULL because the table gives them no default.
    ''' </summary>
    Public Shared Function CreatePeparerRecord(title As String) As String
        Return "INSERT INTO Preparer (PreparerEntityId, ProductKey, SoftwareTitle, ProductName, PreparerEmail, 
                UserId, PartnerWebsite, IsAccountCreated, hasTutorials, IsEfileGuide, IsTestPrint, showEFileMessage,
                isCorrectMessage, IsEfilePromoted, IsRegistered)
                VALUES (1, '', '" + Replace(title, "'", "''") + "', '', '', '', '', False, True, True, True, True, True, True, False)"
    End Function
    Public Shared Function UpdateEfile4Biz() As String
        Return Nothing
    End Function
    ''' <summary>
    ''' On a Preparer table without OptionToEfile, SQLite raises a no-such-column error, which is
    ''' the schema CreateOptionToEfilePreparer upgrades.
    ''' </summary>
    Public Shared Function IsExistedOptionToEfile() As String
        Return "Select OptionToEfile from Preparer;"
    End Function
    ''' <summary>
    ''' Drops any leftover sqlitestudio_temp_table first, so a copy left by an earlier run does not
    ''' make the CREATE TABLE AS fail. The 31 columns other than OptionToEfile are copied back by
    ''' name, Ids included, and every existing row gets 'NotNow' in the new column. The old Preparer
    ''' must already have each copied column, including InstallGuid, IsUsed, ErrorLink and
    ''' IsEfilePopUp, or the SELECT fails. A copied row whose ProductKey is NULL also fails the new
    ''' NOT NULL constraint.
    ''' </summary>
    Public Shared Function CreateOptionToEfilePreparer() As String
        Return "BEGIN TRANSACTION;
				DROP TABLE IF EXISTS sqlitestudio_temp_table;
                PRAGMA foreign_keys = 0;
                CREATE TABLE sqlitestudio_temp_table AS SELECT * FROM Preparer;
                DROP TABLE Preparer;
                CREATE TABLE Preparer (
                    Id                INTEGER       PRIMARY KEY AUTOINCREMENT NOT NULL,
                    PreparerEntityId  INT,
                    ProductKey        VARCHAR (14)  NOT NULL COLLATE NOCASE,
                    SoftwareTitle     VARCHAR (50)  COLLATE NOCASE,
                    ProductName       VARCHAR (4)   COLLATE NOCASE,
                    PreparerFirstName VARCHAR (50)  COLLATE NOCASE,
                    PreparerLastName  VARCHAR (50)  COLLATE NOCASE,
                    PreparerName2     VARCHAR (50)  COLLATE NOCASE,
                    PreparerAddress1  VARCHAR (50)  COLLATE NOCASE,
                    PreparerAddress2  VARCHAR (50)  COLLATE NOCASE,
                    PreparerCity      VARCHAR (50)  COLLATE NOCASE,
                    PreparerState     VARCHAR (2)   COLLATE NOCASE,
                    PreparerZipCode   VARCHAR (10)  COLLATE NOCASE,
                    PreparerPhone     VARCHAR (15)  COLLATE NOCASE,
                    PreparerPhoneExt  VARCHAR (10)  COLLATE NOCASE,
                    PreparerFax       VARCHAR (15)  COLLATE NOCASE,
                    PreparerEmail     VARCHAR (50)  COLLATE NOCASE,
                    UserId            VARCHAR (40)  COLLATE NOCASE,
                    PartnerWebsite    VARCHAR (200) COLLATE NOCASE,
                    IsAccountCreated  BIT,
                    hasTutorials      BIT,
                    IsEfileGuide      BIT,
                    IsTestPrint       BIT,
                    showEFileMessage  BIT,
                    isCorrectMessage  BIT,
                    IsEfilePromoted   BIT,
                    IsRegistered      BIT,
                    InstallGuid       VARCHAR (50)  COLLATE NOCASE,
                    IsUsed            BIT,
                    ErrorLink         VARCHAR (200) COLLATE NOCASE,
                    IsEfilePopUp      BIT,
                    OptionToEfile     VARCHAR (10)  COLLATE NOCASE);

            INSERT INTO Preparer (Id, PreparerEntityId, ProductKey, SoftwareTitle, ProductName,
                         PreparerFirstName, PreparerLastName, PreparerName2, PreparerAddress1, PreparerAddress2,
                         PreparerCity, PreparerState, PreparerZipCode, PreparerPhone, PreparerPhoneExt, PreparerFax, PreparerEmail,
                         UserId, PartnerWebsite, IsAccountCreated, hasTutorials, IsEfileGuide, IsTestPrint, showEFileMessage,
                         isCorrectMessage, IsEfilePromoted, IsRegistered, InstallGuid, IsUsed, ErrorLink, IsEfilePopUp, OptionToEfile)
            SELECT Id, PreparerEntityId, ProductKey, SoftwareTitle, ProductName, PreparerFirstName, PreparerLastName, PreparerName2,
                            PreparerAddress1, PreparerAddress2, PreparerCity, PreparerState, PreparerZipCode, PreparerPhone,
                            PreparerPhoneExt, PreparerFax, PreparerEmail, UserId, PartnerWebsite, IsAccountCreated, hasTutorials,
                            IsEfileGuide, IsTestPrint, showEFileMessage, isCorrectMessage, IsEfilePromoted, IsRegistered,
                            InstallGuid, IsUsed, ErrorLink, IsEfilePopUp, 'NotNow' FROM sqlitestudio_temp_table;
            DROP TABLE IF EXISTS sqlitestudio_temp_table;
            PRAGMA foreign_keys = 1;
			COMMIT;"
    End Function
    ''' <summary>
    ''' Reads the preparer row(s); EfileMsg reads IsUsed of the first.
    ''' </summary>
    Public Shared Function GetPreparer() As String
        ' SELECT * returns columns in table order, so after CreateOptionToEfilePreparer has run,
        ' OptionToEfile is the last column of each row.
        Return "Select * from Preparer;"
    End Function
    Public Shared Function CheckDeadlineTable() As String
        ' On a database without FilingDeadlines, SQLite raises an error here instead of returning
        ' an empty result.
        Return "Select * from FilingDeadlines;"
    End Function
    ''' <summary>
    ''' Clears FilingDeadlines and deletes its sqlite_sequence entry, so with AUTOINCREMENT the Ids
    ''' given to the new rows start again at 1. It then inserts 23 rows, one per form type, and
    ''' supplies no Id. The deadlines are stored as display text rather than date values, and some
    ''' carry a leading space or trailing asterisks, so any lookup must match the stored text
    ''' exactly. SoftwareVersion is also stored as text, such as '13', '12' or '1'.
    ''' </summary>
    Public Shared Function FillUpDeadLines() As String
        Return "BEGIN TRANSACTION;
               DELETE FROM FilingDeadlines;
               DELETE from sqlite_sequence where name='FilingDeadlines';
			   INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1094-B', 'N/A', 'March 2', 'March 31', '13');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1094-C', 'N/A', 'March 2', 'March 31', '13');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1095-B', 'January 31', 'March 2', 'March 31', '13');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1095-C', 'January 31', 'March 2', 'March 31', '13');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1096', 'N/A', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1098', 'January 31', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1098-E', 'January 31', 'March 2', 'March 31', '1');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1098-T', 'January 31', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-A', 'January 31', 'March 2', 'March 31', '1');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-B', 'February 17', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-C', 'January 31', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-DIV', 'January 31', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-G', 'January 31', 'March 2', 'March 31', '1');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-INT', 'January 31', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-MISC', 'January 31*', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-NEC', 'January 31', ' February 2', ' February 2', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-PATR', 'January 31', 'March 2', 'March 31', '1');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-R', 'January 31', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('1099-S', 'February 17*', 'March 2', 'March 31', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('5498', 'June 1**', 'June 1', 'June 1', '1');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('W-2G', 'January 31', 'March 2', 'March 31', '1');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('W-2', 'January 31', ' February 2', ' February 2', '12');
               INSERT into FilingDeadlines (FormType, RecipientCopy, PaperFiling, ElectronicFiling, SoftwareVersion) values ('W-3', 'N/A', ' February 2', ' February 2', '12');
			   COMMIT;"
    End Function
    Public Shared Function ChecktopDomainTable() As String
        ' Errors when TopDomainList does not exist, the state that CreateTopDomainListTable sets
        ' up from scratch.
        Return "Select * from TopDomainList;"
    End Function
    ''' <summary>
    ''' Drops TopDomainList and recreates it empty, so any existing domain rows are discarded;
    ''' unlike the two rebuild scripts, it copies nothing back. The leading drop of
    ''' sqlitestudio_temp_table removes any copy of that name left in the database.
    ''' </summary>
    Public Shared Function CreateTopDomainListTable() As String
        Return "BEGIN TRANSACTION;
				DROP TABLE IF EXISTS sqlitestudio_temp_table;
                PRAGMA foreign_keys = 0;
                DROP TABLE IF EXISTS TopDomainList;
				CREATE TABLE TopDomainList (
					Id        INTEGER      PRIMARY KEY AUTOINCREMENT NOT NULL,
					Domain    VARCHAR (25),
					Other     VARCHAR (20));
				COMMIT;"
    End Function
End Class
