' Builds the SQL text that drops and re-creates the reporting views for several IRS form tables,
' with one shared function per form, each returning a script string without running it. The
' per-recipient views all share one shape: a recipient BusinessEntity row is joined through
' Recipient and Filer to the filer's own BusinessEntity row, filtered through lkupCountry, then
' joined to one form-data table and limited to finished forms. The totals views instead group a
' form table per filer and sum its amounts into formatted text. Every script begins with a plain
' DROP VIEW of the view it then creates, so that view must already exist when the script runs.
Partial Public Class QueryBuilder

#Region "1099misc related"
    ''' <summary>
    ''' Returns a script that replaces viewForm1099miscPerRecipientPerFiler with one row per
    ''' finished IrsFormData1099Misc record. Each row carries the payer's name and address, the
    ''' recipient's name and address, and the form's amounts, flags and two state slots under the
    ''' short aliases such as RENTS, FEDTX_WH and STATETX1. The BEGIN TRANSACTION/COMMIT pair makes
    ''' the drop and the re-create commit together.
    ''' </summary>
    Shared Function CreateView1099Misc() As String
        Dim stSql As String

        ' Both zip columns join country code and postal code with a comma and two spaces, so
        ' country US and postal 12345 give 'US,  12345'; in SQLite a NULL on either side makes the
        ' whole column NULL. R_SSN and MaskedTin carry the same TaxId value, and FINISHED is
        ' always 1 here because of the WHERE filter.
        stSql = "BEGIN TRANSACTION;
            Drop View viewForm1099miscPerRecipientPerFiler;
            CREATE VIEW viewForm1099miscPerRecipientPerFiler AS
    SELECT Filer.Id AS COMPFEDID, FilerEntity.EntityName1 AS P_NAME,
           FilerEntity.EntityName2 AS P_NAME2, FilerEntity.CompOfficeCode AS Location,
           FilerEntity.TaxId AS FEDERALID,
           FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
           FilerEntity.AddressCity AS FilerCity, FilerEntity.AddressStateOrProvince AS FilerState,
           FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip,
           FilerEntity.Phone,
           RecipientEntity.TaxId AS R_SSN, RecipientEntity.TaxId AS MaskedTin,
           RecipientEntity.EntityName2 AS R_NAME2, RecipientEntity.PersNameFirst AS R_FNAME,
           RecipientEntity.PersNameLast AS R_LNAME, Recipient.Id AS PERSID,
           RecipientEntity.AddressStreetLine1 AS RecAddress1, RecipientEntity.AddressStreetLine2 AS RecAddress2,
           RecipientEntity.AddressCity AS RecCity, RecipientEntity.AddressStateOrProvince AS RecState,
           RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
           RecipientEntity.PersNameMiddle AS R_MNAME, RecipientEntity.PersNameSuffix AS R_SUFFIX,
           Misc.IsFinished AS FINISHED, Misc.Id, Misc.ClientId AS ID_CLIENT,
           Misc.AccountNumber AS ACCT_NO, Misc.IsFATCA AS FATCA, Misc.IsSecondTaxIdNoted AS TIN_2,
           Misc.AmtRent AS RENTS, Misc.AmtRoyalties AS ROYALTY, Misc.AmtOtherIncome AS OTHER_INC,
           Misc.AmtFederalIncomeTaxWithheld AS FEDTX_WH, Misc.AmtFishingBoatProceeds AS FISH_BOAT,
           Misc.AmtMedicalPayments AS MED_PMTS, Misc.AmtSubstitutePayInLieuDivOrInt AS SUB_PMTS,
           Misc.IsSoldResaleProducts5000Plus AS DIR_SALES, Misc.AmtCropInsuranceProceeds AS CROP_INS,
           Misc.AmtExcessGoldParachutePmt AS PARACHUTE, Misc.AmtGrossProceedsPaidAttorney AS ATTORNEYPAID,
           Misc.AmtSection409ADeferrals AS Deferral409A, Misc.AmtSection409AIncome AS Income409A,
           Misc.AmtTaxWithheldState01 AS STATETX1, Misc.AmtTaxWithheldState02 AS STATETX2,
           Misc.StateCode01 AS P_STATE1, Misc.StateCode02 AS P_STATE2,
           Misc.PayerStateCode01 AS P_STATEID1, Misc.PayerStateCode02 AS P_STATEID2,
           Misc.AmtIncomeState01 AS STATEINC1, Misc.AmtIncomeState02 AS STATEINC2,
           Misc.IsVoid, Misc.IsCorrected, Misc.IsEFile, Misc.IsStateFiling1, Misc.IsStateFiling2
      FROM BusinessEntity AS RecipientEntity
           INNER JOIN
           Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
           INNER JOIN
           Filer ON Recipient.FilerId = Filer.Id
           INNER JOIN
           BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
           INNER JOIN
           lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
           INNER JOIN
           IrsFormData1099Misc AS Misc ON Recipient.Id = Misc.RecipientId
     WHERE Misc.IsFinished = 1
     ORDER BY P_NAME, R_SSN, R_NAME2, R_FNAME;
    COMMIT;"
        ' The string holds several semicolon-separated statements, so the caller must run it
        ' through an API that executes every statement in the text, not only the first.
        Return stSql
    End Function

#End Region
#Region "1099nec related"
    ''' <summary>
    ''' Same shape as the 1099-MISC script, over IrsFormData1099Nec; the only form amounts are
    ''' federal withholding, nonemployee compensation exposed as Non_Emp, and the two state slots.
    ''' </summary>
    Shared Function CreateView1099Nec() As String
        Dim stSql As String

        ' The inner join to lkupCountry selects no columns; it only drops recipients whose
        ' AddressCountryCode has no matching Code, and would repeat a form row if a Code matched
        ' more than once. The ORDER BY names output aliases, so rows sort by payer name, then
        ' recipient tax id, recipient EntityName2 and first name.
        stSql = "BEGIN TRANSACTION;
            Drop View viewForm1099NecPerRecipientPerFiler;
            CREATE VIEW viewForm1099NecPerRecipientPerFiler AS
    SELECT Filer.Id AS COMPFEDID,
           FilerEntity.EntityName1 AS P_NAME, FilerEntity.EntityName2 AS P_NAME2,
           FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID,
           FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
           FilerEntity.AddressCity AS FilerCity, FilerEntity.AddressStateOrProvince AS FilerState,
           FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip,
           FilerEntity.Phone,
           RecipientEntity.TaxId AS R_SSN, RecipientEntity.TaxId AS MaskedTin,
           RecipientEntity.EntityName2 AS R_NAME2,
           RecipientEntity.PersNameFirst AS R_FNAME, RecipientEntity.PersNameLast AS R_LNAME,
           Recipient.Id AS PERSID, Nec.ClientId AS ID_CLIENT, 
           RecipientEntity.AddressStreetLine1 AS RecAddress1, RecipientEntity.AddressStreetLine2 AS RecAddress2,
           RecipientEntity.AddressCity AS RecCity, RecipientEntity.AddressStateOrProvince AS RecState,
           RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
           RecipientEntity.PersNameMiddle AS R_MNAME, RecipientEntity.PersNameSuffix AS R_SUFFIX,           
           Nec.AccountNumber AS ACCT_NO, Nec.IsFATCA AS FATCA,
           Nec.IsSecondTaxIdNoted AS TIN_2,
           Nec.AmtFederalIncomeTaxWithheld AS FEDTX_WH, Nec.AmtNonECompensation AS Non_Emp,
           Nec.AmtTaxWithheldState01 AS STATETX1, Nec.AmtTaxWithheldState02 AS STATETX2,
           Nec.StateCode01 AS P_STATE1, Nec.StateCode02 AS P_STATE2,
           Nec.PayerStateCode01 AS P_STATEID1, Nec.PayerStateCode02 AS P_STATEID2,
           Nec.AmtIncomeState01 AS STATEINC1, Nec.AmtIncomeState02 AS STATEINC2,
           Nec.IsFinished AS FINISHED, Nec.Id, Nec.IsVoid,
           Nec.IsCorrected, Nec.IsEFile, Nec.IsStateFiling1, Nec.IsStateFiling2
      FROM BusinessEntity AS RecipientEntity
           INNER JOIN
           Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
           INNER JOIN
           Filer ON Recipient.FilerId = Filer.Id
           INNER JOIN
           BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
           INNER JOIN
           lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
           INNER JOIN
           IrsFormData1099Nec AS Nec ON Recipient.Id = Nec.RecipientId
     WHERE Nec.IsFinished = 1
     ORDER BY P_NAME, R_SSN, R_NAME2, R_FNAME;
    COMMIT;"
        Return stSql
    End Function

#End Region
#Region "1099patr related"
    ''' <summary>
    ''' Returns the 1099-PATR per-recipient script; unlike the MISC, NEC, R, S and W-2 scripts it
    ''' has no BEGIN TRANSACTION/COMMIT, so the drop and the create run as separate statements under
    ''' whatever transaction state the connection is in.
    ''' </summary>
    Shared Function CreateView1099Patr() As String
        Dim stSql As String

        ' Columns come in a different order from the other views, with FINISHED near the front,
        ' and include IsCoop plus the text OtherCredits (as OtherDesc) beside its amount
        ' AmtOtherCredits (as OtherCredits); there are no state, FATCA or IsEFile columns.
        stSql =
        "Drop View viewForm1099PatrPerRecipientPerFiler;
            CREATE VIEW viewForm1099PatrPerRecipientPerFiler AS
            SELECT Filer.Id AS COMPFEDID, FilerEntity.EntityName1 AS P_NAME, RecipientEntity.TaxId AS R_SSN,
               RecipientEntity.EntityName2 AS R_NAME2, RecipientEntity.PersNameFirst AS R_FNAME, p99.IsFinished AS FINISHED,
               FilerEntity.EntityName2 AS P_NAME2, FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID,
               FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
               FilerEntity.AddressCity AS FilerCity, FilerEntity.AddressStateOrProvince AS FilerState,
               FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip, FilerEntity.Phone,
               RecipientEntity.PersNameLast AS R_LNAME, Recipient.Id AS PERSID, RecipientEntity.AddressStreetLine1 AS RecAddress1,
               RecipientEntity.AddressStreetLine2 AS RecAddress2, RecipientEntity.AddressCity AS RecCity,
               RecipientEntity.AddressStateOrProvince AS RecState, RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
               RecipientEntity.PersNameMiddle AS R_MNAME, RecipientEntity.PersNameSuffix AS R_SUFFIX, p99.ClientId AS ID_CLIENT,
               p99.AccountNumber AS ACCT_NO, p99.IsSecondTaxIdNoticed AS IsSecondNoticed, p99.AmtPatronage AS Patronage,
               p99.AmtNonPatronage AS NonPatronage, p99.AmtPerUnit AS PerUnit, p99.AmtFederalTax AS FederalTax, p99.AmtRedemption AS Redemption,
               p99.AmtDomestic AS Domestic, p99.AmtQualifiedPayment AS QualifiedPayment, p99.AmtInvestment AS Investment, p99.AmtNonqualified AS AmtNonqualified,
               p99.AmtWorkCredit AS WorkCredit, p99.AmtAdjustment AS Adjustment, p99.AmtOtherCredits AS OtherCredits, p99.OtherCredits AS OtherDesc,
               p99.IsVoid, p99.IsCorrected, p99.IsCoop
          FROM BusinessEntity AS RecipientEntity
               INNER JOIN
               Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
               INNER JOIN
               Filer ON Recipient.FilerId = Filer.Id
               INNER JOIN
               BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
               INNER JOIN
               lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
               INNER JOIN
               IrsFormData1099Patr AS p99 ON Recipient.Id = p99.RecipientId
         WHERE (p99.IsFinished = 1) 
         ORDER BY P_NAME,
                  R_SSN,
                  R_NAME2,
                  R_FNAME;"

        Return stSql

    End Function
    ''' <summary>
    ''' Returns a script that rebuilds IrsForm1099PatrTotals as one row per filer, holding the
    ''' summed 1099-PATR amounts of that filer's finished forms, each turned into text by SQLite
    ''' printf.
    ''' </summary>
    Shared Function ModifyView1099PatrTotals() As String
        Dim stSql As String

        ' DecimalString is concatenated in verbatim as printf's first argument, so its value must
        ' read as a valid SQL format expression. The LEFT OUTER JOIN gives recipients without a
        ' PATR record a NULL IsFinished; grouping by IsFinished puts them in their own group per
        ' filer, which HAVING IsFinished = 1 then removes along with unfinished forms.
        ' COUNT(FilerEntity.Phone) counts rows with a non-NULL Phone, and Phone is fixed per
        ' filer, so three finished forms show 3, or 0 when the filer has no Phone.
        stSql =
        "BEGIN TRANSACTION;
			DROP VIEW IrsForm1099PatrTotals;
            CREATE VIEW IrsForm1099PatrTotals AS
            SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, Patr.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2, 
                    FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, Printf(" & DecimalString & ", SUM(Patr.AmtPatronage)) AS Patronage, 
                    Printf(" & DecimalString & ", SUM(Patr.AmtNonPatronage)) AS NonPatronage, Printf(" & DecimalString & ", SUM(Patr.AmtPerUnit)) AS PerUnit, 
                    Printf(" & DecimalString & ", SUM(Patr.AmtFederalTax)) AS FederalTax, Printf(" & DecimalString & ", SUM(Patr.AmtRedemption)) AS Redemption, 
                    Printf(" & DecimalString & ", SUM(Patr.AmtDomestic)) AS Domestic, Printf(" & DecimalString & ", SUM(Patr.AmtQualifiedPayment)) AS QualifiedPayements, 
                    Printf(" & DecimalString & ", SUM(Patr.AmtInvestment)) AS Investment, Printf(" & DecimalString & ", SUM(Patr.AmtWorkCredit)) AS WorkCredit, 
                    Printf(" & DecimalString & ", SUM(Patr.AmtAdjustment)) AS Adjustment, Printf(" & DecimalString & ", SUM(Patr.AmtOtherCredits)) AS OtherCredits, 
                    Printf(" & DecimalString & ", SUM(Patr.AmtNonqualified)) AS AmtNonqualified, COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
            FROM Filer INNER JOIN
                     Recipient ON Filer.Id = Recipient.FilerId INNER JOIN
                     BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id LEFT OUTER JOIN
                     IrsFormData1099Patr AS Patr ON Recipient.Id = Patr.RecipientId
            GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, Patr.IsFinished, Filer.Id
            HAVING Patr.IsFinished = 1;
            COMMIT;"

        Return stSql

    End Function

#End Region
#Region "1099R related"

    ''' <summary>
    ''' Returns the 1099-R per-recipient script inside a transaction; most form columns keep their
    ''' table names rather than short aliases and cover gross and taxable distribution, distribution
    ''' code, first Roth year, and two state and two local slots.
    ''' </summary>
    Shared Function CreateView1099R() As String
        Dim stSql As String

        ' ifnull turns a missing PaymentDate into an empty string, so readers get text rather than
        ' NULL for that column; the other form columns pass NULL through unchanged.
        stSql = "BEGIN TRANSACTION;
            Drop View viewForm1099rPerRecipientPerFiler;
            CREATE VIEW viewForm1099rPerRecipientPerFiler AS
      SELECT Filer.Id AS COMPFEDID,
           FilerEntity.EntityName1 AS P_NAME, FilerEntity.EntityName2 AS P_NAME2,
           FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID,
           FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
           FilerEntity.AddressCity AS FilerCity, FilerEntity.AddressStateOrProvince AS FilerState,
           FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip,
           FilerEntity.Phone,
           RecipientEntity.TaxId AS R_SSN, Recipient.Id AS PERSID,
           r99.ClientId AS ID_CLIENT, r99.IsFinished AS FINISHED,
           RecipientEntity.PersNameFirst AS R_FNAME, RecipientEntity.PersNameLast AS R_LNAME,
           RecipientEntity.PersNameMiddle AS R_MNAME, RecipientEntity.PersNameSuffix AS R_SUFFIX,
           RecipientEntity.EntityName2 AS R_NAME2,
           RecipientEntity.AddressStreetLine1 AS RecAddress1, RecipientEntity.AddressStreetLine2 AS RecAddress2,
           RecipientEntity.AddressCity AS RecCity, RecipientEntity.AddressStateOrProvince AS RecState,
           RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
           r99.AccountNumber AS ACCT_NO, r99.IsFATCA AS FATCA, ifnull(r99.PaymentDate, '') AS PaymentDate, 
           r99.AmtGrossDistribution, r99.AmtTaxable, r99.IsNotDetermined, r99.IsTotalDistribution,
           r99.AmtCapitalGain, r99.AmtFederalTax, r99.AmtInsurance, r99.AmtSecurities,
           r99.DistributionCode, r99.IsIRASEPSIMPLE, r99.AmtOther, r99.PercentOther,
           r99.YourPercentage, r99.AmtTotalContribution, r99.AmtToIRR, r99.FirstYearOfRoth,
           r99.StateTaxWithheld1, r99.StateTaxWithheld2, r99.State1, r99.State2, r99.StateIdNo1, r99.StateIdNo2,
           r99.StateDistribution1, r99.StateDistribution2, r99.LocalTaxWithheld1, r99.LocalTaxWithheld2,
           r99.Local1, r99.Local2, r99.LocalDistribution1, r99.LocalDistribution2,
           r99.IsVoid, r99.IsCorrected, r99.IsEFile, r99.Id 
      FROM BusinessEntity AS RecipientEntity
           INNER JOIN
           Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
           INNER JOIN
           Filer ON Recipient.FilerId = Filer.Id
           INNER JOIN
           BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
           INNER JOIN
           lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
           INNER JOIN
           IrsFormData1099R AS r99 ON Recipient.Id = r99.RecipientId
     WHERE r99.IsFinished = 1 
     ORDER BY P_NAME, R_SSN, R_NAME2, R_FNAME;
    COMMIT;"
        Return stSql
    End Function

#End Region
#Region "1099S related"
    ''' <summary>
    ''' Returns the 1099-S per-recipient script inside a transaction: closing date, gross proceeds,
    ''' three description lines, the services and foreigner flags and the real-estate tax, with
    ''' FEDERALID listed right after COMPFEDID.
    ''' </summary>
    Shared Function CreateView1099S() As String
        Dim stSql As String

        ' ClosingDate gets the same ifnull-to-empty-string treatment as PaymentDate in the 1099-R
        ' view; this view carries no state columns.
        stSql = "BEGIN TRANSACTION;
            Drop View viewForm1099sPerRecipientPerFiler;
            CREATE VIEW viewForm1099sPerRecipientPerFiler AS
    SELECT Filer.Id AS COMPFEDID,
           FilerEntity.TaxId AS FEDERALID,
           FilerEntity.EntityName1 AS P_NAME, FilerEntity.EntityName2 AS P_NAME2,
           FilerEntity.CompOfficeCode AS Location,
           FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
           FilerEntity.AddressCity AS FilerCity, FilerEntity.AddressStateOrProvince AS FilerState,
           FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip,
           FilerEntity.Phone,
           RecipientEntity.TaxId AS R_SSN,
           RecipientEntity.PersNameFirst AS R_FNAME, RecipientEntity.PersNameLast AS R_LNAME,
           RecipientEntity.PersNameMiddle AS R_MNAME, RecipientEntity.PersNameSuffix AS R_SUFFIX,
           RecipientEntity.EntityName2 AS R_NAME2, Recipient.Id AS PERSID,
           RecipientEntity.AddressStreetLine1 AS RecAddress1, RecipientEntity.AddressStreetLine2 AS RecAddress2,
           RecipientEntity.AddressCity AS RecCity, RecipientEntity.AddressStateOrProvince AS RecState,
           RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
           s99.IsFinished AS FINISHED, s99.ClientId AS ID_CLIENT, s99.AccountNumber AS ACCT_NO,
           ifnull(s99.ClosingDate, '') AS ClosingDate, s99.AmtGrossProceeds,
           s99.Description1, s99.Description2, s99.Description3,
           s99.IsServices, s99.IsForeigner, s99.AmtRealEstateTax,
           s99.IsVoid, s99.IsCorrected, s99.IsEFile, s99.Id
      FROM BusinessEntity AS RecipientEntity
           INNER JOIN
           Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
           INNER JOIN
           Filer ON Recipient.FilerId = Filer.Id
           INNER JOIN
           BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
           INNER JOIN
           lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
           INNER JOIN
           IrsFormData1099S AS s99 ON Recipient.Id = s99.RecipientId
     WHERE s99.IsFinished = 1 
     ORDER BY P_NAME, R_SSN, R_NAME2, R_FNAME;
    COMMIT;"
        Return stSql
    End Function

#End Region

#Region "5498Esa related"
    ''' <summary>
    ''' Applies the same per-filer grouping as the 1099-PATR totals script to IrsFormData5498Esa,
    ''' summing AmtESA and AmtRollover (as Rollover) into printf-formatted text and counting rows
    ''' the same way through FilerEntity.Phone.
    ''' </summary>
    Shared Function ModifyView5498EsaTotals() As String
        Dim stSql As String

        ' The LEFT OUTER JOIN together with HAVING esa98.IsFinished = 1 means a filer whose
        ' recipients have no ESA records, or only unfinished ones, gets no row at all rather than
        ' a row of zeros.
        stSql =
        "BEGIN TRANSACTION;
				DROP VIEW IrsForm5498esaTotals;;
                CREATE VIEW IrsForm5498esaTotals AS
                SELECT Filer.Id, FilerEntity.EntityName1 AS P_NAME, esa98.IsFinished AS FINISHED, FilerEntity.EntityName2 AS P_NAME2,
                    FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID, Printf(" & DecimalString & ", SUM(esa98.AmtESA)) AS AmtESA, 
                    Printf(" & DecimalString & ", SUM(esa98.AmtRollover)) AS Rollover, COUNT(FilerEntity.Phone) AS CountOfCOMPFEDID
              FROM Filer
                   INNER JOIN
                   Recipient ON Filer.Id = Recipient.FilerId
                   INNER JOIN
                   BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
                   LEFT OUTER JOIN
                   IrsFormData5498Esa AS esa98 ON Recipient.Id = esa98.RecipientId
             GROUP BY FilerEntity.EntityName1, FilerEntity.EntityName2, FilerEntity.CompOfficeCode, FilerEntity.TaxId, esa98.IsFinished, Filer.Id
             HAVING esa98.IsFinished = 1;
            COMMIT;"

        Return stSql

    End Function

#End Region

#Region "w2g related"

    ''' <summary>
    ''' Returns the W-2G per-recipient script without a surrounding transaction, like the 1099-PATR
    ''' one. Its form columns cover winnings, wager type, federal tax, race and transaction names,
    ''' cashier and window numbers, the two ID fields, and one state and one local slot; it exposes
    ''' no form Id or IsEFile column.
    ''' </summary>
    Shared Function CreateViewW2G() As String
        Dim stSql As String = ""

        ' DateWon is wrapped in ifnull so an unset date comes back as an empty string.
        stSql =
        "DROP VIEW viewFormW2gPerRecipientPerFiler;
            CREATE VIEW viewFormW2gPerRecipientPerFiler AS
            SELECT Filer.Id AS COMPFEDID, FilerEntity.EntityName1 AS P_NAME,
            RecipientEntity.TaxId AS R_SSN, RecipientEntity.EntityName2 AS R_NAME2,
            RecipientEntity.PersNameFirst AS R_FNAME, w2g.IsFinished AS FINISHED,
            FilerEntity.EntityName2 AS P_NAME2, FilerEntity.CompOfficeCode AS Location,
            FilerEntity.TaxId AS FEDERALID, FilerEntity.AddressStreetLine1 AS P_ADDRLN1,
            FilerEntity.AddressStreetLine2 AS P_ADDRLN2, FilerEntity.AddressCity AS FilerCity,
            FilerEntity.AddressStateOrProvince AS FilerState, 
            FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip,
            FilerEntity.Phone, RecipientEntity.PersNameLast AS R_LNAME, Recipient.Id AS PERSID,
            RecipientEntity.AddressStreetLine1 AS RecAddress1,
            RecipientEntity.AddressStreetLine2 AS RecAddress2,
            RecipientEntity.AddressCity AS RecCity,
            RecipientEntity.AddressStateOrProvince AS RecState,
            RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
            RecipientEntity.PersNameMiddle AS R_MNAME,
            RecipientEntity.PersNameSuffix AS R_SUFFIX, w2g.ClientId AS ID_CLIENT,
            w2g.AmtReportWinnings AS ReportWinnings,
            ifnull(w2g.DateWon, '') AS DateWon,
            w2g.WagerType, w2g.AmtFederalTax AS FederalTax,
            w2g.TransactionName, w2g.RaceName, w2g.AmtWagerWinnings AS WagerWinnings,
            w2g.CashierNumber, w2g.WindowNumber, w2g.FirstId, w2g.SecondId,
            w2g.StateName, w2g.StateId, w2g.StateWinnings, w2g.StateTaxWithheld,
            w2g.LocalWinnings, w2g.LocalTaxWithheld, w2g.LocalName,
            w2g.IsVoid, w2g.IsCorrected
        FROM BusinessEntity AS RecipientEntity
            INNER JOIN
            Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
            INNER JOIN
            Filer ON Recipient.FilerId = Filer.Id
            INNER JOIN
            BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
            INNER JOIN
            lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
            INNER JOIN
            IrsFormDataW2g AS w2g ON Recipient.Id = w2g.RecipientId
        WHERE w2g.IsFinished = 1 
        ORDER BY P_NAME, R_SSN, R_NAME2, R_FNAME;"
        Return stSql
    End Function

#End Region

#Region "w2 related"
    ''' <summary>
    ''' Returns the W-2 per-recipient script inside a transaction; besides the usual payer and
    ''' recipient columns it adds the filer's payer and employer kinds and contact name and email,
    ''' and exposes W2.ControlNo under ACCT_NO, the alias the 1099 views use for AccountNumber.
    ''' </summary>
    Shared Function CreateViewW2() As String
        Dim stSql As String

        ' The lettered Code, Amt and Year columns come as four parallel sets A to D, and the Other
        ' lines as three text and amount pairs. No R_NAME2 column is selected, so this ORDER BY
        ' sorts only by P_NAME, R_SSN and R_FNAME; adding R_NAME2 to it would need that column
        ' selected first.
        stSql = "BEGIN TRANSACTION;
        Drop View viewFormW2PerRecipientPerFiler;
        CREATE VIEW viewFormW2PerRecipientPerFiler AS
        SELECT Filer.Id AS COMPFEDID, 
           FilerEntity.EntityName1 AS P_NAME,FilerEntity.EntityName2 AS P_NAME2,
           FilerEntity.CompOfficeCode AS Location, FilerEntity.TaxId AS FEDERALID,
           FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
           FilerEntity.AddressCity AS FilerCity, FilerEntity.AddressStateOrProvince AS FilerState,
           FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip,
           FilerEntity.Phone, FilerEntity.CompKindOfPayer, Filerentity.CompKindOfEmployer,
           FilerEntity.CompContactName, FilerEntity.CompContactEmail, 
           RecipientEntity.TaxId AS R_SSN,
           RecipientEntity.PersNameFirst AS R_FNAME, RecipientEntity.PersNameLast AS R_LNAME,
           RecipientEntity.PersNameMiddle AS R_MNAME, RecipientEntity.PersNameSuffix AS R_SUFFIX,
           Recipient.Id AS PERSID,
           RecipientEntity.AddressStreetLine1 AS RecAddress1, RecipientEntity.AddressStreetLine2 AS RecAddress2,
           RecipientEntity.AddressCity AS RecCity, RecipientEntity.AddressStateOrProvince AS RecState,
           RecipientEntity.AddressCountryCode || ',  ' || RecipientEntity.AddressPostalCode AS RecZip,
           W2.IsFinished AS FINISHED, W2.ClientId AS ID_CLIENT, W2.ControlNo AS ACCT_NO,
           W2.AmtWages AS Wages, W2.AmtFedIncomeTWH AS FEDTX_WH, W2.AmtSSWages AS SS_WAGES,
           W2.AmtSSTWH AS SSTX_WH, W2.AmtMedicareWagesTips AS MED_WAGES, W2.AmtMedicareTWH AS MEDTX_WH,
           W2.AmtSSTips AS SS_TIPS, W2.AmtAllocatedTips AS ALLOC_TIPS,
           W2.AmtDependentCareBenefits AS DEP_BENF, W2.AmtNonqualifiedPlans AS NON_PLAN,
           W2.VerificationCode,
           W2.CodeA, W2.CodeB, W2.CodeC, W2.CodeD, W2.AmtA, W2.AmtB, W2.AmtC, W2.AmtD,
           W2.CodeAyear, W2.CodeBYear, W2.CodeCYear, W2.CodeDYear,
           W2.IsStatutoryEmployee, W2.IsRetirementPlan, W2.IsThirdPartySickPay,
           W2.OtherLine1, W2.OtherAmtLine1, W2.OtherLine2, W2.OtherAmtLine2, W2.OtherLine3, W2.OtherAmtLine3,
           W2.StateCode1, W2.StateCode2, W2.StateId1, W2.StateId2,
           W2.AmtStateWages1, W2.AmtStateWages2, W2.AmtStateIncome1, W2.AmtStateIncome2,
           W2.AmtLocalWages1, W2.AmtLocalWages2, W2.AmtLocalIncome1, W2.AmtLocalIncome2,
           W2.LocalityName1, W2.LocalityName2,
           W2.IsVoid, W2.IsEFile, W2.Id, W2.IsStateFiling1, W2.IsStateFiling2
      FROM BusinessEntity AS RecipientEntity
           INNER JOIN
           Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId
           INNER JOIN
           Filer ON Recipient.FilerId = Filer.Id
           INNER JOIN
           BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id
           INNER JOIN
           lkupCountry AS RecipientCountry ON RecipientEntity.AddressCountryCode = RecipientCountry.Code
           INNER JOIN
           IrsFormDataW2 AS W2 ON Recipient.Id = W2.RecipientId
     WHERE W2.IsFinished = 1
     ORDER BY P_NAME, R_SSN, R_FNAME;
    COMMIT;"
        Return stSql
    End Function

#End Region

End Class
