' Builds SQLite SQL text for 1099 form data and returns it as strings; nothing here opens a
' connection or runs a statement. The ModifyView…Totals scripts drop and recreate one totals view
' per form type, with one row per filer holding the sums of that filer's finished forms, formatted
' through DecimalString. The Get…DataForAll queries return a single aggregate row for the filer
' bound to @FilerId, optionally narrowed by filing method, in a column layout shared by every form
' type. The Check… probes select a column so that an error shows the column is missing, and the
' table scripts add or rebuild columns.
Partial Public Class QueryBuilder

    ''' <summary>
    ''' Spliced in as the first argument of every Printf call in the totals views, so it sets the
    ''' text format of every summed column in all of them at once: two decimals, as a SQL literal.
    ''' </summary>
    Private Shared ReadOnly DecimalString As String = "'%.2f'"

    ''' <summary>
    ''' Returns a script that replaces the 1099-B totals view. The view groups by filer and by
    ''' IsFinished, so a filer can have one group of finished forms and one of unfinished forms.
    ''' HAVING then keeps only the finished group, which also drops recipients with no 1099-B row,
    ''' because the LEFT JOIN gives them a NULL IsFinished. Each Amt column becomes text such as
    ''' '1234.50', not a number, so callers must not do arithmetic on it in SQL. The other view
    ''' scripts below follow the same pattern with a different form table and column set.
    ''' </summary>
    Public Shared Function ModifyView1099BTotals() As String
        ' DROP VIEW has no IF EXISTS, so the view must already exist or the script stops at its
        ' first statement. COUNT(FilerEntity.Phone) counts the joined form rows in the group, but
        ' only when the filer's Phone is not NULL. If Phone is NULL, the count is 0 however many
        ' forms exist.
        Return "BEGIN TRANSACTION;
			DROP VIEW IrsForm1099bTotals;
            CREATE VIEW IrsForm1099bTotals AS
            SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, b99.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                         FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                         Printf(" & DecimalString & ", SUM(b99.AmtProceeds)) AS Proceeds, Printf(" & DecimalString & ", SUM(b99.AmtCost)) AS Cost, 
                         Printf(" & DecimalString & ", SUM(b99.AmtMarketDiscount)) AS MarketDiscount, Printf(" & DecimalString & ", SUM(b99.AmtWashSales)) AS WashSales, 
                         Printf(" & DecimalString & ", SUM(b99.AmtFederalTax)) AS FederalTax, 
                         Printf(" & DecimalString & ", SUM(b99.AmtCurrentClosedContract)) AS CurrentClosedContract, 
                         Printf(" & DecimalString & ", SUM(b99.AmtPriorOpenContract)) AS PriorOpenContract, 
                         Printf(" & DecimalString & ", SUM(b99.AmtCurrentOpenContract)) AS CurrentOpenContract, 
                         Printf(" & DecimalString & ", SUM(b99.AmtAggregateProfit)) AS AggregateProfit, 
                         Printf(" & DecimalString & ", SUM(b99.AmtBartering)) AS Bartering, 
                         Printf(" & DecimalString & ", SUM(b99.StateTaxWithheld1)) AS StateTax1, Printf(" & DecimalString & ", SUM(b99.StateTaxWithheld2)) AS StateTax2, 
                         COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
            FROM            Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099b AS b99 ON Recipient.Id = b99.RecipientId
            GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, b99.IsFinished, Filer.Id
            HAVING b99.IsFinished = 1;
            COMMIT;"

    End Function

    Public Shared Function Get1099CDataForAll(ByRef filingMethod As String) As String
        Dim filter = String.Empty
        ' SUM(IfNull(0, 0)) adds 0 for every form, so FederalIncomeTaxWithheld is 0 whenever the
        ' filer has any 1099-C rows. It still gives the result the same columns as the other
        ' DataForAll queries. WithNEC is the constant 0 here.
        Dim sql = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(0, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtDebt, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099C frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "
        ' The filter is appended after the WHERE clause, so it must start with "and". It depends
        ' on sql ending in a space.
        If filingMethod = "0" Then
            filter = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            filter = " and frm.IsEFile = 0 "
        End If
        ' The filter holds one of the two fixed literals set above, never caller text, so only
        ' @FilerId is left to bind. When no filer method matched, the WHERE clause ends at the
        ' filer test.
        Return If(String.IsNullOrWhiteSpace(filter), sql, sql & filter)

    End Function

    ''' <summary>
    ''' Returns a script that replaces the 1099-C totals view with debt, interest and fair-market
    ''' sums for each filer's finished forms. It uses the same drop, group and HAVING steps as the
    ''' 1099-B script.
    ''' </summary>
    Public Shared Function ModifyView1099CTotals() As String
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsForm1099cTotals;
                CREATE VIEW IrsForm1099cTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, c99.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                    FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                    Printf(" & DecimalString & ", SUM(c99.AmtDebt)) AS Debt, Printf(" & DecimalString & ", SUM(c99.AmtInterest)) AS Interest, 
                    Printf(" & DecimalString & ", SUM(c99.AmtFairMarket)) AS FairMarket, 
                    COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099c AS c99 ON Recipient.Id = c99.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, c99.IsFinished, Filer.Id
                HAVING c99.IsFinished = 1;
                COMMIT;"

    End Function

    ''' <summary>
    ''' Returns the one-filer query for 1099-DIV forms, with the same binding and filingMethod rules
    ''' as the 1099-C query. TotalAmount adds six separate column sums.
    ''' </summary>
    Public Shared Function Get1099DivDataForAll(ByRef filingMethod As String) As String

        Dim filter = String.Empty
        ' Each column is wrapped in IfNull before SUM so that every SUM is non-NULL once any row
        ' exists. Otherwise a column that is NULL in every row would make its SUM NULL, and the +
        ' would turn the whole TotalAmount NULL. Example: two forms, with dividends 100 and 50,
        ' capital NULL and 25, and the rest NULL, give 150 + 25 + 0 + 0 + 0 + 0 = 175.
        Dim sql = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(frm.AmtFederalTax, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.AmtTotalDividends, 0)) +
                                            SUM(IfNull(frm.AmtTotalCapital, 0)) +
                                            SUM(IfNull(frm.AmtNonDividend, 0)) +
                                            SUM(IfNull(frm.AmtCashLiquidation, 0)) +
                                            SUM(IfNull(frm.AmtNonCashLiquidation, 0)) +
                                            SUM(IfNull(frm.AmtExemptInterest, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099Div frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "
        If filingMethod = "0" Then
            filter = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            filter = " and frm.IsEFile = 0 "
        End If
        Return If(String.IsNullOrWhiteSpace(filter), sql, sql & filter)

    End Function

    ''' <summary>
    ''' Returns a script that replaces the 1099-DIV totals view. It sums nineteen amount columns per
    ''' filer, many more than TotalAmount in the DataForAll query uses. Each column is renamed for
    ''' display, for example AmtCashLiquidation becomes Cash.
    ''' </summary>
    Public Shared Function ModifyView1099DivTotals() As String
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsForm1099DivTotals;
                CREATE VIEW IrsForm1099DivTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, div.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                Printf(" & DecimalString & ", SUM(div.AmtTotalDividends)) AS TotalDividend, Printf(" & DecimalString & ", SUM(div.AmtQualifiedDividends)) AS QualifiedDividend, 
                Printf(" & DecimalString & ", SUM(div.AmtTotalCapital)) AS TotalCapital, Printf(" & DecimalString & ", SUM(div.AmtSec1250Gain)) AS Sec1250Gain, 
                Printf(" & DecimalString & ", SUM(div.AmtSec1202Gain)) AS Sec1202Gain, Printf(" & DecimalString & ", SUM(div.AmtCollectibles)) AS Collectibles, 
                Printf(" & DecimalString & ", SUM(div.AmtSec897Ordinary)) AS Sec897Ordinary, Printf(" & DecimalString & ", SUM(div.AmtSec897Capital)) AS Sec897Capital, 
                Printf(" & DecimalString & ", SUM(div.AmtNonDividend)) AS NonDividend, Printf(" & DecimalString & ", SUM(div.AmtFederalTax)) AS FederalTax, 
                Printf(" & DecimalString & ", SUM(div.AmtSection199A)) AS Section199A, Printf(" & DecimalString & ", SUM(div.AmtExpenses)) AS Expenses, 
                Printf(" & DecimalString & ", SUM(div.AmtForeignTax)) AS ForeignTax, Printf(" & DecimalString & ", SUM(div.AmtCashLiquidation)) AS Cash, 
                Printf(" & DecimalString & ", SUM(div.AmtNonCashLiquidation)) AS NonCash, Printf(" & DecimalString & ", SUM(div.AmtExemptInterest)) AS ExemptInterest, 
                Printf(" & DecimalString & ", SUM(div.AmtBondInterest)) AS BondInterest, Printf(" & DecimalString & ", SUM(div.StateTaxWithheld1)) AS StateTax1, 
                Printf(" & DecimalString & ", SUM(div.StateTaxWithheld2)) AS StateTax2, 
                COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID 
            FROM Filer INNER JOIN Recipient ON Filer.Id = Recipient.FilerId 
            INNER JOIN BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id 
            LEFT OUTER JOIN IrsFormData1099Div AS div ON Recipient.Id = div.RecipientId 
            GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, div.IsFinished, Filer.Id 
            HAVING div.IsFinished = 1;
            COMMIT;"

    End Function

    ''' <summary>
    ''' SQLite rejects a SELECT that names a missing column. So if this probe fails, IsStateFiling1
    ''' is not yet on IrsFormData1099G, and if it succeeds, the column exists.
    ''' </summary>
    Public Shared Function Check1099Gtable() As String
        Return "Select IsStateFiling1 from IrsFormData1099G;"
    End Function

    ''' <summary>
    ''' Adds both state-filing flags to IrsFormData1099G, and existing rows take the default 0.
    ''' SQLite refuses to add a column that already exists. The script is therefore meant to run
    ''' only after the Check1099Gtable probe has failed, since a second run errors at the first
    ''' ALTER.
    ''' </summary>
    Public Shared Function CreateTable1099G() As String
        Return "BEGIN TRANSACTION;
                ALTER TABLE IrsFormData1099G ADD COLUMN IsStateFiling1 BIT DEFAULT 0;
                ALTER TABLE IrsFormData1099G ADD COLUMN IsStateFiling2 BIT DEFAULT 0;
                COMMIT;"
    End Function

    ''' <summary>
    ''' Returns the one-filer query for 1099-G forms, with the same binding and filingMethod rules
    ''' as the 1099-C query. FederalIncomeTaxWithheld sums AmtFederalTax. TotalAmount adds 0 per
    ''' form, so it is 0 whenever any form matches.
    ''' </summary>
    Public Shared Function Get1099GDataForAll(ByRef filingMethod As String) As String
        Dim filter = String.Empty
        Dim sql = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(frm.AmtFederalTax, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(0, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099G frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "
        If filingMethod = "0" Then
            filter = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            filter = " and frm.IsEFile = 0 "
        End If
        Return If(String.IsNullOrWhiteSpace(filter), sql, sql & filter)

    End Function

    ''' <summary>
    ''' Returns a script that replaces the 1099-G totals view. It sums unemployment, refunds,
    ''' federal tax, RTAA, grants, agriculture, market gain and both state withholdings for each
    ''' filer's finished forms.
    ''' </summary>
    Public Shared Function ModifyView1099GTotals() As String
        Return "BEGIN TRANSACTION;
				DROP VIEW IrsForm1099GTotals;
                CREATE VIEW IrsForm1099GTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, g99.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                        FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                        Printf(" & DecimalString & ", SUM(g99.AmtUnemployment)) AS Unemployment, Printf(" & DecimalString & ", SUM(g99.AmtStateRefunds)) AS StateRefunds, 
                        Printf(" & DecimalString & ", SUM(g99.AmtFederalTax)) AS FederalTax, Printf(" & DecimalString & ", SUM(g99.AmtRTAA)) AS RTAA, 
                        Printf(" & DecimalString & ", SUM(g99.AmtGrants)) AS Grants, Printf(" & DecimalString & ", SUM(g99.AmtAgriculture)) AS Agriculture, 
                        Printf(" & DecimalString & ", SUM(g99.AmtMarketGain)) AS MarketGain, Printf(" & DecimalString & ", SUM(g99.StateTaxWithheld1)) AS StateTaxWithheld1, 
                        Printf(" & DecimalString & ", SUM(g99.StateTaxWithheld2)) AS StateTaxWithheld2, 
                        COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099G AS g99 ON Recipient.Id = g99.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, g99.IsFinished, Filer.Id
                HAVING g99.IsFinished = 1;
                COMMIT;"

    End Function

    ''' <summary>
    ''' Returns a script that rebuilds IrsFormData1099Int in place, since SQLite cannot change
    ''' column constraints with ALTER TABLE. The script copies the rows to a scratch table, drops
    ''' and recreates the table with the new definition, and copies the rows back. It then drops the
    ''' scratch table and recreates the RecipientId index, which was lost when the old table was
    ''' dropped.
    ''' </summary>
    Public Shared Function ModifyTable1099Int() As String
        ' The scratch table is dropped first with IF EXISTS so that a leftover from an earlier run
        ' cannot block CREATE TABLE … AS. Id is copied explicitly, so every row keeps its key and
        ' anything that refers to it still matches. The INSERT names IsStateFiling1 and
        ' IsStateFiling2, so the old table must already have them, and a NULL there breaks the NOT
        ' NULL rule because DEFAULT applies only to omitted columns.
        Return "BEGIN TRANSACTION;
    		DROP TABLE IF EXISTS sqlitestudio_temp_table;
    		PRAGMA foreign_keys = 0;
    		CREATE TABLE sqlitestudio_temp_table AS SELECT * FROM IrsFormData1099Int;
    		DROP TABLE IrsFormData1099Int;
    		CREATE TABLE IrsFormData1099Int (
                    Id                     INTEGER         PRIMARY KEY AUTOINCREMENT
                                                           NOT NULL,
                    RecipientId            INTEGER         NOT NULL,
                    IrsForm1096Id          INT,
                    RecipientIrsFormDataId INT,
                    AccountNumber          NCHAR (20)      COLLATE NOCASE,
                    IsFATCA                BOOLEAN         NOT NULL,
                    IsSecondTaxIdNoted     BOOLEAN         NOT NULL,
                    PayerRTN               NCHAR (30)      COLLATE NOCASE,
                    InterestIncome         DECIMAL (13, 2),
                    EarlyWithdrawal        DECIMAL (13, 2),
                    USSavingsAndTreas      DECIMAL (13, 2),
                    FederalIncome          DECIMAL (13, 2),
                    Investment             DECIMAL (13, 2),
                    ForeignTax             DECIMAL (13, 2),
                    ForeignOrUSpossession  NCHAR (16)      COLLATE NOCASE,
                    TaxExempt              DECIMAL (13, 2),
                    SpecifiedPrivate       DECIMAL (13, 2),
                    MarketDiscount         DECIMAL (13, 2),
                    BondPremium            DECIMAL (13, 2),
                    BondPremiumOnTreasury  DECIMAL (13, 2),
                    BondPremiumOnTaxExempt DECIMAL (13, 2),
                    TaxExemptAndCUSIPNo    NCHAR (20)      COLLATE NOCASE,
                    State1                 NCHAR (10)      COLLATE NOCASE,
                    State2                 NCHAR (10)      COLLATE NOCASE,
                    StateIDNo1             NCHAR (20)      COLLATE NOCASE,
                    StateIDNo2             NCHAR (20)      COLLATE NOCASE,
                    IsStateFiling1         BOOLEAN         NOT NULL
                                                           DEFAULT (FALSE),
                    IsStateFiling2         BOOLEAN         NOT NULL
                                                           DEFAULT (FALSE),
                    StateTaxWithheld1      DECIMAL (13, 2),
                    StateTaxWithheld2      DECIMAL (13, 2),
                    IsVoid                 BOOLEAN         NOT NULL,
                    IsCorrected            BOOLEAN         NOT NULL,
                    TaxYear                INT             NOT NULL,
                    IsPrinted              BOOLEAN         NOT NULL,
                    ClientId               NCHAR (2)       NOT NULL
                                                           COLLATE NOCASE,
                    IsEFile                BOOLEAN         NOT NULL,
                    IsFinished             BOOLEAN         NOT NULL,
                    Email                  TEXT (250),
    			CONSTRAINT FK_IrsFormData1099INTRecipient FOREIGN KEY (RecipientId)
    			REFERENCES Recipient (Id) ON DELETE NO ACTION
    									  ON UPDATE NO ACTION);
    		INSERT INTO IrsFormData1099Int (
                                   Id, RecipientId, IrsForm1096Id, RecipientIrsFormDataId, AccountNumber,
                                   IsFATCA, IsSecondTaxIdNoted, PayerRTN, InterestIncome, EarlyWithdrawal,
                                   USSavingsAndTreas, FederalIncome, Investment, ForeignTax, ForeignOrUSpossession,
                                   TaxExempt, SpecifiedPrivate, MarketDiscount, BondPremium,
                                   BondPremiumOnTreasury, BondPremiumOnTaxExempt, TaxExemptAndCUSIPNo,
                                   State1, State2, StateIDNo1, StateIDNo2, IsStateFiling1, IsStateFiling2,
                                   StateTaxWithheld1, StateTaxWithheld2,
                                   IsVoid, IsCorrected, TaxYear, IsPrinted, ClientId, IsEFile, IsFinished, Email
                               )
                               SELECT Id, RecipientId, IrsForm1096Id, RecipientIrsFormDataId, AccountNumber,
                                      IsFATCA, IsSecondTaxIdNoted, PayerRTN, InterestIncome, EarlyWithdrawal,
                                      USSavingsAndTreas, FederalIncome, Investment, ForeignTax, ForeignOrUSpossession,
                                      TaxExempt, SpecifiedPrivate, MarketDiscount, BondPremium,
                                      BondPremiumOnTreasury, BondPremiumOnTaxExempt, TaxExemptAndCUSIPNo,
                                      State1, State2, StateIDNo1, StateIDNo2, IsStateFiling1, IsStateFiling2,
                                      StateTaxWithheld1, StateTaxWithheld2,
                                      IsVoid, IsCorrected, TaxYear, IsPrinted, ClientId, IsEFile, IsFinished, Email
                                 FROM sqlitestudio_temp_table;
    		DROP TABLE sqlitestudio_temp_table;
    		CREATE INDEX IX_FK_IrsFormData1099INTRecipient ON IrsFormData1099Int (RecipientId);
    		PRAGMA foreign_keys = 1;
    		COMMIT;"
    End Function

    ''' <summary>
    ''' Returns the one-filer query for 1099-INT forms, with the same binding and filingMethod rules
    ''' as the 1099-C query. FederalIncomeTaxWithheld comes from the FederalIncome column.
    ''' TotalAmount adds six sums, each guarded with IfNull as in the DIV query, so one all-NULL
    ''' column cannot make the total NULL.
    ''' </summary>
    Public Shared Function Get1099IntDataForAll(ByRef filingMethod As String) As String

        Dim filter = String.Empty
        Dim sql = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                            SUM(IfNull(frm.FederalIncome, 0)) AS FederalIncomeTaxWithheld,
                                            SUM(IfNull(frm.InterestIncome, 0)) +
                                            SUM(IfNull(frm.USSavingsAndTreas, 0)) +
                                            SUM(IfNull(frm.TaxExempt, 0)) +
                                            SUM(IfNull(frm.MarketDiscount, 0)) +
                                            SUM(IfNull(frm.BondPremium, 0)) +
                                            SUM(IfNull(frm.BondPremiumOnTaxExempt, 0)) AS TotalAmount,
                                            0 AS WithNEC
                                            FROM Filer f 
                                            INNER JOIN Recipient r ON f.Id = r.FilerId 
                                            INNER JOIN IrsFormData1099Int frm ON r.Id = frm.RecipientId
                                            WHERE f.Id = @FilerId "
        If filingMethod = "0" Then
            filter = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            filter = " and frm.IsEFile = 0 "
        End If
        Return If(String.IsNullOrWhiteSpace(filter), sql, sql & filter)

    End Function

    ''' <summary>
    ''' Returns a script that replaces the 1099-INT totals view. Its sums use the rebuilt table's
    ''' column names and rename them for display, for example EarlyWithdrawal becomes Penalty and
    ''' SpecifiedPrivate becomes Private.
    ''' </summary>
    Public Shared Function ModifyView1099IntTotals() As String
        Return "BEGIN TRANSACTION;
			DROP VIEW IrsForm1099IntTotals;
            CREATE VIEW IrsForm1099IntTotals AS
            SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, int99.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                 FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                 Printf(" & DecimalString & ", SUM(int99.InterestIncome)) AS Interest, Printf(" & DecimalString & ", SUM(int99.EarlyWithdrawal)) AS Penalty, 
                 Printf(" & DecimalString & ", SUM(int99.USSavingsAndTreas)) AS SavingBonds, Printf(" & DecimalString & ", SUM(int99.FederalIncome)) AS FederalTax, 
                 Printf(" & DecimalString & ", SUM(int99.Investment)) AS Investment, Printf(" & DecimalString & ", SUM(int99.ForeignTax)) AS ForeignTax, 
                 Printf(" & DecimalString & ", SUM(int99.TaxExempt)) AS TaxExempt, Printf(" & DecimalString & ", SUM(int99.SpecifiedPrivate)) AS Private, 
                 Printf(" & DecimalString & ", SUM(int99.MarketDiscount)) AS Market, Printf(" & DecimalString & ", SUM(int99.BondPremium)) AS BondPremium, 
                 Printf(" & DecimalString & ", SUM(int99.BondPremiumOnTreasury)) AS Treasury, Printf(" & DecimalString & ", SUM(int99.BondPremiumOnTaxExempt)) AS TaxExemptBond, 
                 Printf(" & DecimalString & ", SUM(int99.StateTaxWithheld1)) AS StateTax1, Printf(" & DecimalString & ", SUM(int99.StateTaxWithheld2)) AS StateTax2, 
                 COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
            FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099Int AS int99 ON Recipient.Id = int99.RecipientId
            GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, int99.IsFinished, Filer.Id
            HAVING int99.IsFinished = 1;
            COMMIT;"

    End Function

    ''' <summary>
    ''' Returns the one-filer query for 1099-MISC forms, with the same binding and filingMethod
    ''' rules as the 1099-C query. TotalAmount adds nine sums, from rent through fish purchased. The
    ''' 409A and state amounts that the MISC view reports are not part of it.
    ''' </summary>
    Public Shared Function Get1099MiscDataForAll(ByRef filingMethod As String) As String

        Dim filter = String.Empty
        Dim sql = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                                SUM(IfNull(frm.AmtFederalIncomeTaxWithheld, 0)) AS FederalIncomeTaxWithheld,
                                                SUM(IfNull(frm.AmtRent, 0)) + 
                                                SUM(IfNull(frm.AmtRoyalties, 0)) + 
                                                SUM(IfNull(frm.AmtOtherIncome, 0)) + 
                                                SUM(IfNull(frm.AmtFishingBoatProceeds, 0)) + 
                                                SUM(IfNull(frm.AmtMedicalPayments, 0)) + 
                                                SUM(IfNull(frm.AmtSubstitutePayInLieuDivOrInt, 0)) + 
                                                SUM(IfNull(frm.AmtCropInsuranceProceeds, 0)) + 
                                                SUM(IfNull(frm.AmtGrossProceedsPaidAttorney, 0)) + 
                                                SUM(IfNull(frm.AmtFishPurchased, 0)) AS TotalAmount,
                                                0 AS WithNEC 
                                                FROM Filer f 
                                                INNER JOIN Recipient r ON f.Id = r.FilerId 
                                                INNER JOIN IrsFormData1099Misc frm ON r.Id = frm.RecipientId
                                                WHERE f.Id = @FilerId "
        If filingMethod = "0" Then
            filter = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            filter = " and frm.IsEFile = 0 "
        End If
        Return If(String.IsNullOrWhiteSpace(filter), sql, sql & filter)

    End Function

    ''' <summary>
    ''' Returns a script that replaces the 1099-MISC totals view. It uses short aliases such as
    ''' RENTS and FEDTX_WH and includes the 409A and two-state income and withholding sums.
    ''' </summary>
    Public Shared Function ModifyView1099MiscTotals() As String
        Return "BEGIN TRANSACTION;
			DROP VIEW IrsForm1099miscTotals;
            CREATE VIEW IrsForm1099miscTotals AS
            SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, Misc.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                         FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtRent)) AS RENTS, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtRoyalties)) AS ROYALTY, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtOtherIncome)) AS OTHER_INC, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtFederalIncomeTaxWithheld)) AS FEDTX_WH, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtFishingBoatProceeds)) AS FISH_BOAT, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtMedicalPayments)) AS MED_PMTS, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtSubstitutePayInLieuDivOrInt)) AS SUB_PMTS, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtCropInsuranceProceeds)) AS CROP_INS, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtGrossProceedsPaidAttorney)) AS ATTORNEYPAID, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtFishPurchased)) AS FishPurchased, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtSection409ADeferrals)) AS Deferral409A, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtSection409AIncome)) AS Income409A, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtTaxWithheldState01)) AS STATETX1, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtTaxWithheldState02)) AS STATETX2, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtIncomeState01)) AS STATEINC1, 
                        Printf(" & DecimalString & ", SUM(Misc.AmtIncomeState02)) AS STATEINC2, 
                        COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
            FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099Misc AS Misc ON Recipient.Id = Misc.RecipientId
            GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, Misc.IsFinished, Filer.Id
            HAVING Misc.IsFinished = 1;
            COMMIT;"

    End Function

    ''' <summary>
    ''' Returns the one-filer query for 1099-NEC forms, with the same binding and filingMethod rules
    ''' as the 1099-C query. This is the only DataForAll query that returns WithNEC = 1, so a caller
    ''' can tell NEC rows apart when it combines results. TotalAmount is nonemployee compensation
    ''' plus excess golden parachute payments, e.g. 1000 + 0 = 1000.
    ''' </summary>
    Public Shared Function Get1099NecDataForAll(ByRef filingMethod As String) As String

        Dim filter = String.Empty
        Dim sql = "SELECT f.Id As Id, COUNT(1) AS totalForms,
                                                SUM(IfNull(frm.AmtFederalIncomeTaxWithheld, 0)) AS FederalIncomeTaxWithheld,
                                                SUM(IfNull(frm.AmtNonECompensation, 0)) + 
                                                SUM(IfNull(frm.AmtExcessGoldParachutePmt, 0)) AS TotalAmount,
                                                1 AS WithNEC 
                                                FROM Filer f 
                                                INNER JOIN Recipient r ON f.Id = r.FilerId 
                                                INNER JOIN IrsFormData1099Nec frm ON r.Id = frm.RecipientId
                                                WHERE f.Id = @FilerId "
        If filingMethod = "0" Then
            filter = " and frm.IsEFile = 1 "
        ElseIf filingMethod = "1" Then
            filter = " and frm.IsEFile = 0 "
        End If
        Return If(String.IsNullOrWhiteSpace(filter), sql, sql & filter)

    End Function

    ''' <summary>
    ''' Returns a script that replaces the 1099-NEC totals view. It sums compensation, parachute
    ''' payments, federal withholding, and the income and withholding for two states across each
    ''' filer's finished forms. It uses the same FEDTX_WH and STATE… aliases as the MISC view.
    ''' </summary>
    Public Shared Function ModifyView1099NecTotals() As String
        Return "BEGIN TRANSACTION;
			DROP VIEW IrsForm1099NecTotals;
                CREATE VIEW IrsForm1099NecTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, Nec.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                         FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtNonECompensation)) AS NonECompensation, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtExcessGoldParachutePmt)) AS PARACHUTE, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtFederalIncomeTaxWithheld)) AS FEDTX_WH, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtTaxWithheldState01)) AS STATETX1, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtTaxWithheldState02)) AS STATETX2, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtIncomeState01)) AS STATEINC1, 
                         Printf(" & DecimalString & ", SUM(Nec.AmtIncomeState02)) AS STATEINC2, 
                         COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
                FROM Filer INNER JOIN
                         Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                         BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                         IrsFormData1099Nec AS Nec ON Recipient.Id = Nec.RecipientId
                GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, Nec.IsFinished, Filer.Id
                HAVING Nec.IsFinished = 1;
                COMMIT;"

    End Function

    ''' <summary>
    ''' Probes IrsFormData1099Patr for the IsCoop column in the same way as the 1099-G probe. An
    ''' error means the column is missing.
    ''' </summary>
    Public Shared Function Check1099PatrTable() As String
        Return "Select IsCoop from IrsFormData1099Patr;"
    End Function

End Class
