' Builds SQLite statements as plain strings for the 1099-PATR, 1099-R, 1099-S, 5498 and W-2G form
' tables, and runs none of them itself. The file has three kinds of builder. Schema builders alter
' or rebuild a form table. View builders drop and recreate a per-filer totals view. DataForAll
' builders return one filer's form count, federal withholding and total amount, optionally limited
' to e-filed or paper forms. The DataForAll queries need the caller to bind @FilerId, and
' ModifiedTable1099Patr must have run before Get1099PatrDataForAll, because that query reads
' AmtNonqualified.
Partial Public Class QueryBuilder

    ''' <summary>
    ''' Adds the nonqualified amount and co-op flag columns to the 1099-PATR table inside one
    ''' transaction.
    ''' </summary>
    Public Shared Function ModifiedTable1099Patr() As String

        ' SQLite only accepts a NOT NULL column from ADD COLUMN when it has a non-null default, so
        ' existing rows get IsCoop = 0. Running this on a table that already has either column
        ' makes its ALTER fail.
        Return "BEGIN TRANSACTION;
                ALTER TABLE IrsFormData1099Patr ADD COLUMN AmtNonqualified DECIMAL(13,2) NULL;
                ALTER TABLE IrsFormData1099Patr ADD COLUMN IsCoop BOOLEAN NOT NULL DEFAULT 0;
                COMMIT;"

    End Function

    ''' <summary>
    ''' Keeps only the newest row per (RecipientId, RecipientIrsFormDataId, ClientId) and deletes
    ''' the older duplicates.
    ''' </summary>
    Public Shared Function DeleteDupTransaction1099Patr() As String

        ' Example: rows with Ids 3, 7 and 9 share all three key values, so the subquery yields 9
        ' for that group and rows 3 and 7 are deleted. GROUP BY puts NULL keys in one group, so
        ' rows with a NULL RecipientIrsFormDataId are deduplicated together.
        Return "DELETE from IrsFormData1099Patr 
                WHERE ID NOT IN 
                (SELECT max(Id) as MaxRecordId 
                FROM IrsFormData1099Patr 
                GROUP BY RecipientId, RecipientIrsFormDataId, ClientId)"

    End Function

    ''' <summary>
    ''' filingMethod "0" keeps only e-filed forms and "1" keeps only non-e-filed forms. Any other
    ''' value, including Nothing, which VB compares as an empty string, adds no filter.
    ''' </summary>
    Public Shared Function Get1099PatrDataForAll(ByRef filingMethod As String) As String
        Dim addedToSql As String = String.Empty
        ' COUNT(1) counts the joined form rows for the filer bound to @FilerId. With no matching
        ' forms the aggregate still returns one row, with totalForms 0 and the sums NULL. WithNEC
        ' is a constant 0, so every DataForAll query in this file returns the same five columns.
        Dim sql As String = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(frm.AmtFederalTax, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtPatronage, 0)) +
                                            SUM(IfNull(frm.AmtNonPatronage, 0)) +
                                            SUM(IfNull(frm.AmtPerUnit, 0)) +
                                            SUM(IfNull(frm.AmtNonqualified, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099PATR frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "

        ' The filter is appended after WHERE f.Id = @FilerId, which is why it starts with "and".
        If filingMethod = "0" Then
            addedToSql = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            addedToSql = " and frm.IsEFile = 0 "
        End If

        ' IfNull sits inside each SUM, so a NULL amount counts as 0. Example: patronage 100 and
        ' 50, nonpatronage 20 and NULL, per-unit all NULL, nonqualified 5 gives TotalAmount 150 +
        ' 20 + 0 + 5 = 175.
        Return sql & addedToSql
    End Function

    ''' <summary>
    ''' Rebuilds IrsFormData1099R with the schema below and keeps its data, all inside one
    ''' transaction.
    ''' </summary>
    Public Shared Function CreateTable1099R() As String

        ' Steps: copy every row into sqlitestudio_temp_table, drop the form table and recreate it,
        ' copy the rows back column by column, drop the temp table, then recreate the RecipientId
        ' index. The index must be recreated because dropping the table drops its indexes. The
        ' explicit column lists mean the old table must have every column named in the INSERT. A
        ' NULL in any NOT NULL bit column makes the copy-back fail. Ids are copied as they are, so
        ' each row keeps its key.
        Return "BEGIN TRANSACTION;
				DROP TABLE IF EXISTS sqlitestudio_temp_table;
				PRAGMA foreign_keys = 0;
				CREATE TABLE sqlitestudio_temp_table AS SELECT * FROM IrsFormData1099R;
				DROP TABLE IrsFormData1099R;
				CREATE TABLE IrsFormData1099R (
					Id                     INTEGER         PRIMARY KEY AUTOINCREMENT NOT NULL,
					RecipientId            INTEGER         NOT NULL,
					IrsForm1096Id          INT,
					RecipientIrsFormDataId INT,
					AccountNumber          NCHAR (20)      COLLATE NOCASE,
					IsFATCA                BIT             NOT NULL,
					PaymentDate            DATE            COLLATE NOCASE,
					AmtGrossDistribution   DECIMAL (13, 2),
					AmtTaxable             DECIMAL (13, 2),
					IsNotDetermined        BIT             NOT NULL,
					IsTotalDistribution    BIT             NOT NULL,
					AmtCapitalGain         DECIMAL (13, 2),
					AmtFederalTax          DECIMAL (13, 2),
					AmtInsurance           DECIMAL (13, 2),
					AmtSecurities          DECIMAL (13, 2),
					DistributionCode       NCHAR (2)       COLLATE NOCASE,
					IsIRASEPSIMPLE         BIT             NOT NULL,
					AmtOther               DECIMAL (13, 2),
					PercentOther           INT,
					YourPercentage         INT,
					AmtTotalContribution   DECIMAL (13, 2),
					AmtToIRR               DECIMAL (13, 2),
					FirstYearOfRoth        INT,
					StateTaxWithheld1      DECIMAL (13, 2),
					StateTaxWithheld2      DECIMAL (13, 2),
					State1                 NCHAR (2)       COLLATE NOCASE,
					State2                 NCHAR (2)       COLLATE NOCASE,
					StateIdNo1             NCHAR (20)      COLLATE NOCASE,
					StateIdNo2             NCHAR (20)      COLLATE NOCASE,
					StateDistribution1     DECIMAL (13, 2),
					StateDistribution2     DECIMAL (13, 2),
					LocalTaxWithheld1      DECIMAL (13, 2),
					LocalTaxWithheld2      DECIMAL (13, 2),
					Local1                 NCHAR (15)      COLLATE NOCASE,
					Local2                 NCHAR (15)      COLLATE NOCASE,
					LocalDistribution1     DECIMAL (13, 2),
					LocalDistribution2     DECIMAL (13, 2),
					IsVoid                 BIT             NOT NULL,
					IsCorrected            BIT             NOT NULL,
					TaxYear                INT             NOT NULL,
					IsPrinted              BIT             NOT NULL,
					ClientId               NCHAR (2)       NOT NULL COLLATE NOCASE,
					IsEFile                BIT             NOT NULL,
					IsFinished             BIT             NOT NULL,
					CONSTRAINT FK_IrsFormData1099rRecipient FOREIGN KEY (RecipientId)
					REFERENCES Recipient (Id) ON DELETE NO ACTION
											  ON UPDATE NO ACTION);
				INSERT INTO IrsFormData1099R (Id, RecipientId, IrsForm1096Id, RecipientIrsFormDataId, AccountNumber, IsFATCA,
                    PaymentDate, AmtGrossDistribution, AmtTaxable, IsNotDetermined, IsTotalDistribution, AmtCapitalGain,
                    AmtFederalTax, AmtInsurance, AmtSecurities, DistributionCode, IsIRASEPSIMPLE, AmtOther, PercentOther,
                    YourPercentage, AmtTotalContribution, AmtToIRR, FirstYearOfRoth, StateTaxWithheld1, StateTaxWithheld2,
                    State1, State2, StateIdNo1, StateIdNo2, StateDistribution1, StateDistribution2, LocalTaxWithheld1,
                    LocalTaxWithheld2, Local1, Local2, LocalDistribution1, LocalDistribution2,
                    IsVoid, IsCorrected, TaxYear, IsPrinted, ClientId, IsEFile, IsFinished)
                SELECT Id, RecipientId, IrsForm1096Id, RecipientIrsFormDataId, AccountNumber, IsFATCA, PaymentDate, AmtGrossDistribution,
                    AmtTaxable, IsNotDetermined, IsTotalDistribution, AmtCapitalGain, AmtFederalTax, AmtInsurance, AmtSecurities,
                    DistributionCode, IsIRASEPSIMPLE, AmtOther, PercentOther, YourPercentage, AmtTotalContribution, AmtToIRR,
                    FirstYearOfRoth, StateTaxWithheld1, StateTaxWithheld2, State1, State2, StateIdNo1, StateIdNo2,
                    StateDistribution1, StateDistribution2, LocalTaxWithheld1, LocalTaxWithheld2, Local1, Local2,
                    LocalDistribution1, LocalDistribution2, IsVoid, IsCorrected, TaxYear, IsPrinted, ClientId, IsEFile, IsFinished
                FROM sqlitestudio_temp_table;
				DROP TABLE sqlitestudio_temp_table;
				CREATE INDEX IX_FK_IrsFormData1099RRecipient ON IrsFormData1099R (RecipientId);
				PRAGMA foreign_keys = 1;
				COMMIT;"

    End Function

    ''' <summary>
    ''' Same shape and filingMethod handling as the 1099-PATR query. TotalAmount here is only the
    ''' gross distribution.
    ''' </summary>
    Public Shared Function Get1099RDataForAll(ByRef filingMethod As String) As String
        Dim addedToSql As String = String.Empty
        ' IfNull inside SUM treats NULL as 0 per form. If no form matches @FilerId, the sums come
        ' back NULL instead.
        Dim sql As String = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(frm.AmtFederalTax, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtGrossDistribution, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099R frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "

        ' "0" limits the query to e-filed forms and "1" to the rest. Other values leave the filter
        ' empty.
        If filingMethod = "0" Then
            addedToSql = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            addedToSql = " and frm.IsEFile = 0 "
        End If

        Return sql & addedToSql
    End Function

    ''' <summary>
    ''' Replaces the IrsForm1099rTotals view with one that has per-filer sums of the 1099-R amounts
    ''' for finished forms only.
    ''' </summary>
    Public Shared Function ModifyView1099RTotals() As String

        ' DROP VIEW has no IF EXISTS, so the view must already exist. Grouping includes
        ' IsFinished, so one filer can form two groups. Example: 3 finished and 2 unfinished forms
        ' give groups IsFinished 1 and 0, and HAVING keeps only the group of 3. Filers with no
        ' forms get a NULL IsFinished from the LEFT JOIN and are also dropped. Each sum is
        ' formatted by Printf using the format held in DecimalString. FormCount counts the group's
        ' rows whose filer Phone is not NULL.
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsForm1099rTotals;
                CREATE VIEW IrsForm1099rTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, r99.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                        FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                        Printf(" & DecimalString & ", SUM(r99.AmtGrossDistribution)) AS GrossDistribution, 
                        Printf(" & DecimalString & ", SUM(r99.AmtTaxable)) AS TaxableNotDetermined, 
                        Printf(" & DecimalString & ", SUM(r99.AmtCapitalGain)) AS CapitalGain, Printf(" & DecimalString & ", SUM(r99.AmtFederalTax)) AS FederalTax, 
                        Printf(" & DecimalString & ", SUM(r99.AmtInsurance)) AS Insurance, Printf(" & DecimalString & ", SUM(r99.AmtSecurities)) AS Securities, 
                        Printf(" & DecimalString & ", SUM(r99.AmtOther)) AS AmtOther, Printf(" & DecimalString & ", SUM(r99.AmtTotalContribution)) AS TotalContribution, 
                        Printf(" & DecimalString & ", SUM(r99.AmtToIRR)) AS AmtToIRR, Printf(" & DecimalString & ", SUM(r99.StateTaxWithheld1)) AS StateTax1, 
                        Printf(" & DecimalString & ", SUM(r99.StateTaxWithheld2)) AS StateTax2, 
                        Printf(" & DecimalString & ", SUM(r99.StateDistribution1)) AS StateDistrib1, 
                        Printf(" & DecimalString & ", SUM(r99.StateDistribution2)) AS StateDistrib2, 
                        Printf(" & DecimalString & ", SUM(r99.LocalTaxWithheld1)) AS LocalTax1, 
                        Printf(" & DecimalString & ", SUM(r99.LocalTaxWithheld2)) AS LocalTax2, 
                        Printf(" & DecimalString & ", SUM(r99.LocalDistribution1)) AS LocalDistrib1, 
                        Printf(" & DecimalString & ", SUM(r99.LocalDistribution2)) AS LocalDistrib2, 
                        COUNT(FilerEntity.Phone) AS FormCount
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099R AS r99 ON Recipient.Id = r99.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, r99.IsFinished, Filer.Id
                HAVING r99.IsFinished = 1;
                COMMIT;"

    End Function

    ''' <summary>
    ''' Same shape as the other DataForAll builders, with TotalAmount taken from the 1099-S gross
    ''' proceeds.
    ''' </summary>
    Public Shared Function Get1099SDataForAll(ByRef filingMethod As String) As String
        Dim addedToSql As String = String.Empty
        ' SUM(IfNull(0, 0)) adds 0 for each form, so FederalIncomeTaxWithheld is 0 whenever any
        ' form matches, and NULL when none does.
        Dim sql As String = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(0, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtGrossProceeds, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099S frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "

        ' "0" keeps e-filed forms and "1" keeps the others. Any other value adds nothing to the
        ' WHERE clause.
        If filingMethod = "0" Then
            addedToSql = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            addedToSql = " and frm.IsEFile = 0 "
        End If

        Return sql & addedToSql
    End Function

    ''' <summary>
    ''' Replaces IrsForm1099sTotals with per-filer gross proceeds and real estate tax sums over
    ''' finished 1099-S forms.
    ''' </summary>
    Public Shared Function ModifyView1099STotals() As String

        ' The view must exist before DROP VIEW runs. Grouping by IsFinished, followed by HAVING
        ' IsFinished = 1, removes unfinished forms and filers with no forms. Both sums are
        ' formatted with the DecimalString format, and FormCount counts rows with a non-null filer
        ' Phone.
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsForm1099sTotals;
                CREATE VIEW IrsForm1099sTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, s99.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                         FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                        Printf(" & DecimalString & ", SUM(s99.AmtGrossProceeds)) AS Proceeds, Printf(" & DecimalString & ", SUM(s99.AmtRealEstateTax)) AS RealEstate, 
                         COUNT(FilerEntity.Phone) AS FormCount
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099S AS s99 ON Recipient.Id = s99.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, s99.IsFinished, Filer.Id
                HAVING s99.IsFinished = 1;
                COMMIT;"

    End Function

    ''' <summary>
    ''' TotalAmount for the 5498 adds eleven per-column sums. AmtLifeInsurance and
    ''' AmtAssetFairMarket are left out, although the totals view reports them.
    ''' </summary>
    Public Shared Function Get5498DataForAll(ByRef filingMethod As String) As String
        Dim addedToSql As String = String.Empty
        ' No withholding column is read here, so FederalIncomeTaxWithheld is the constant-0 sum.
        ' Each amount is summed with NULL counted as 0 and the sums are then added. Example: two
        ' forms with IRA contributions 1000 and 500 and rollover 200 on one give 1500 + 200 =
        ' 1700.
        Dim sql As String = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(0, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtIraContributions, 0)) +
                                            SUM(IfNull(frm.AmtRollover, 0)) +
                                            SUM(IfNull(frm.AmtRothIraConversion, 0)) +
                                            SUM(IfNull(frm.AmtRecharacterized, 0)) +
                                            SUM(IfNull(frm.AmtFairMarket, 0)) +
                                            SUM(IfNull(frm.AmtSEP, 0)) +
                                            SUM(IfNull(frm.AmtSIMPLE, 0)) +
                                            SUM(IfNull(frm.AmtRothIRA, 0)) +
                                            SUM(IfNull(frm.AmtRMD, 0)) +
                                            SUM(IfNull(frm.AmtPostponed, 0)) +
                                            SUM(IfNull(frm.AmtRepayments, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData5498 frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "

        ' "0" keeps e-filed forms and "1" keeps the others. Any other value leaves all forms in.
        If filingMethod = "0" Then
            addedToSql = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            addedToSql = " and frm.IsEFile = 0 "
        End If

        Return sql & addedToSql
    End Function

    ''' <summary>
    ''' Replaces IrsForm5498Totals with per-filer formatted sums of thirteen 5498 amount columns
    ''' over finished forms.
    ''' </summary>
    Public Shared Function ModifyView5498Totals() As String

        ' As in the other view builders, the view must already exist. Only groups with IsFinished
        ' = 1 survive, so filers with only unfinished forms or no forms are absent. The count
        ' column is named CountOfCOMPFEDID, yet it counts rows with a non-null filer Phone.
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsForm5498Totals;
                CREATE VIEW IrsForm5498Totals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, f5498.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                         FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtIraContributions)) AS IraContributions, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtRollover)) AS Rollover, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtRothIraConversion)) AS RothIraConversion, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtRecharacterized)) AS Recharacterized, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtFairMarket)) AS FairMarket, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtLifeInsurance)) AS LifeInsurance, Printf(" & DecimalString & ", SUM(f5498.AmtSEP)) AS SEP, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtSIMPLE)) AS AmtSIMPLE, Printf(" & DecimalString & ", SUM(f5498.AmtRothIRA)) AS RothIRA, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtRMD)) AS AmtRMD, Printf(" & DecimalString & ", SUM(f5498.AmtPostponed)) AS Postponed, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtRepayments)) AS Repayments, 
                        Printf(" & DecimalString & ", SUM(f5498.AmtAssetFairMarket)) AS AssetFairMarket, COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData5498 AS f5498 ON Recipient.Id = f5498.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, f5498.IsFinished, Filer.Id
                HAVING f5498.IsFinished = 1;
                COMMIT;"

    End Function
    ''' <summary>
    ''' TotalAmount for W-2G is the sum of AmtReportWinnings, and withholding comes from
    ''' AmtFederalTax. Both count NULL as 0 per form.
    ''' </summary>
    Public Shared Function GetW2GDataForAll(ByRef filingMethod As String) As String
        Dim addedToSql As String = String.Empty
        ' Needs @FilerId bound by the caller. With no matching W-2G rows, totalForms is 0 and both
        ' sums are NULL.
        Dim sql As String = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(frm.AmtFederalTax, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtReportWinnings, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormDataW2G frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "

        ' "0" keeps e-filed forms and "1" keeps the others. Other values add no filter.
        If filingMethod = "0" Then
            addedToSql = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            addedToSql = " and frm.IsEFile = 0 "
        End If

        Return sql & addedToSql
    End Function

    ''' <summary>
    ''' Replaces IrsFormW2gTotals with per-filer formatted sums of seven W-2G winnings and
    ''' withholding columns.
    ''' </summary>
    Public Shared Function ModifyViewW2GTotals() As String

        ' The same group-by-IsFinished and HAVING IsFinished = 1 pattern as the other views drops
        ' unfinished forms and filers without W-2G rows. Every sum is passed through Printf with
        ' the DecimalString format.
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsFormW2gTotals;
                CREATE VIEW IrsFormW2gTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, w2g.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                        FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                        Printf(" & DecimalString & ", SUM(w2g.AmtReportWinnings)) AS ReportWinnings, 
                        Printf(" & DecimalString & ", SUM(w2g.AmtFederalTax)) AS FederalTax, 
                        Printf(" & DecimalString & ", SUM(w2g.AmtWagerWinnings)) AS WagerWinnings, 
                        Printf(" & DecimalString & ", SUM(w2g.StateWinnings)) AS StateWinnings, 
                        Printf(" & DecimalString & ", SUM(w2g.StateTaxWithheld)) AS StateTaxWithheld, 
                        Printf(" & DecimalString & ", SUM(w2g.LocalWinnings)) AS LocalWinnings, 
                        Printf(" & DecimalString & ", SUM(w2g.LocalTaxWithheld)) AS LocalTaxWithheld, 
                        COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormDataW2g AS w2g ON Recipient.Id = w2g.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, w2g.IsFinished, Filer.Id
                HAVING w2g.IsFinished = 1;
                COMMIT;"

    End Function

End Class
