' Builds SQL text for exporting payers and recipients, choosing forms for electronic filing, and
' preparing supporting tables and a 1094-C reporting view. Every method is Shared and only returns
' a string, so running the SQL is up to the caller. Two flags tie the methods together.
' UpdateBusinessEntityExport sets BusinessEntity.CompIsSelfComp, which the payer and recipient
' export queries filter on. UpdateFormToEfile sets the per-form IsEfile flag that
' GetPayerByFormType and GetEmployeeEfileByFilter read. The Collect queries emit column names (Id,
' PId, PName, RFIN, RName1, RName2) that match those the TempExportPayer queries read back.
Partial Public Class QueryBuilder

    ''' <summary>
    ''' Returns a multi-statement script, so the caller must run it as a batch rather than as a
    ''' single command. Dropping and recreating the view inside one transaction means readers never
    ''' see the view missing between the two steps, and the script can be rerun safely. Because all
    ''' three joins are INNER, a filer is left out if its state code has no row in
    ''' lkupStateOrProvince or if it has no IrsFormData1094C row. A filer with several 1094-C rows
    ''' produces several view rows. FilerZip joins country code and postal code with a comma and two
    ''' spaces, for example 'US' and '12345' give 'US,  12345'. SQLite's || yields NULL if either
    ''' part is NULL.
    ''' </summary>
    Public Shared Function CreateView1094C() As String
        Return "BEGIN TRANSACTION;
				DROP VIEW IF EXISTS viewForm1094CPerRecipientPerFiler;
				CREATE VIEW viewForm1094CPerRecipientPerFiler AS
                SELECT Filer.Id AS COMPFEDID,
                       FilerEntity.EntityName1 AS P_NAME, FilerEntity.EntityName2 AS P_NAME2, FilerEntity.TaxId AS FEDERALID,
                       FilerEntity.AddressStreetLine1 AS P_ADDRLN1, FilerEntity.AddressStreetLine2 AS P_ADDRLN2,
                       FilerEntity.AddressCity AS FilerCity, FilerState.Name AS FilerState,
                       FilerEntity.AddressCountryCode || ',  ' || FilerEntity.AddressPostalCode AS FilerZip, FilerEntity.Phone,
                       t94c.FilerContactFirstName, t94c.FilerContactMI, t94c.FilerContactLastName, t94c.FilerContactSuffix,
                       t94c.ProviderName, t94c.ProviderEin, t94c.ProviderStreet, t94c.ProviderCity, t94c.ProviderState, t94c.ProviderPostal,
                       t94c.ProviderContactFirstName, t94c.ProviderContactMI, t94c.ProviderContactLastName, t94c.ProviderContactSuffix,
                       t94c.ProviderPhone, t94c.TotalFormCount, t94c.IsAuthoritative, t94c.TotalFormForALE,
                       t94c.IsMemberALEgroup, t94c.IsQualifyingOffer, t94c.Is98percent, t94c.ContactTitle,
                       t94c.P3AllMonthsEssentialOffer, t94c.P3AllMonthsSection4980hCount, t94c.P3AllMonthsALEmemberCount,
                       t94c.P3AllMonthsAggregatedGroup, t94c.P3AllMonthsSection4980hRelief,
                       t94c.P3JanEssentialOffer, t94c.P3JanSection4980hCount, t94c.P3JanALEmemberCount,
                       t94c.P3JanAggregatedGroup, t94c.P3JanSection4980hRelief,
                       t94c.P3FebEssentialOffer, t94c.P3FebSection4980hCount, t94c.P3FebALEmemberCount,
                       t94c.P3FebAggregatedGroup, t94c.P3FebSection4980hRelief,
                       t94c.P3MarEssentialOffer, t94c.P3MarSection4980hCount, t94c.P3MarALEmemberCount,
                       t94c.P3MarAggregatedGroup, t94c.P3MarSection4980hRelief,
                       t94c.P3AprilEssentialOffer, t94c.P3AprilSection4980hCount, t94c.P3AprilALEmemberCount,
                       t94c.P3AprilAggregatedGroup, t94c.P3AprilSection4980hRelief,
                       t94c.P3MayEssentialOffer, t94c.P3MaySection4980hCount, t94c.P3MayALEmemberCount,
                       t94c.P3MayAggregatedGroup, t94c.P3MaySection4980hRelief,
                       t94c.P3JuneEssentialOffer, t94c.P3JuneSection4980hCount, t94c.P3JuneALEmemberCount,
                       t94c.P3JuneAggregatedGroup, t94c.P3JuneSection4980hRelief,
                       t94c.P3JulyEssentialOffer, t94c.P3JulySection4980hCount, t94c.P3JulyALEmemberCount,
                       t94c.P3JulyAggregatedGroup, t94c.P3JulySection4980hRelief,
                       t94c.P3AugEssentialOffer, t94c.P3AugSection4980hCount, t94c.P3AugALEmemberCount,
                       t94c.P3AugAggregatedGroup, t94c.P3AugSection4980hRelief,
                       t94c.P3SepEssentialOffer, t94c.P3SepSection4980hCount, t94c.P3SepALEmemberCount,
                       t94c.P3SepAggregatedGroup, t94c.P3SepSection4980hRelief,
                       t94c.P3OctEssentialOffer, t94c.P3Octsection4980hCount, t94c.P3OctALEmemberCount,
                       t94c.P3OctAggregatedGroup, t94c.P3OctSection4980hRelief,
                       t94c.P3NovEssentialOffer, t94c.P3NovSection4980hCount, t94c.P3NovALEmemberCount,
                       t94c.P3NovAggregatedGroup, t94c.P3NovSection4980hRelief,
                       t94c.P3DecEssentialOffer, t94c.P3DecSection4980hCount, t94c.P3DecALEmemberCount,
                       t94c.P3DecAggregatedGroup, t94c.P3DecSection4980hRelief,
                       t94c.P4L36Name, t94c.P4L36EIN, t94c.P4L37Name, t94c.P4L37EIN, t94c.P4L38Name, t94c.P4L38EIN,
                       t94c.P4L39Name, t94c.P4L39EIN, t94c.P4L40Name, t94c.P4L40EIN, t94c.P4L41Name, t94c.P4L41EIN,
                       t94c.P4L42Name, t94c.P4L42EIN, t94c.P4L43Name, t94c.P4L43EIN, t94c.P4L44Name, t94c.P4L44EIN,
                       t94c.P4L45Name, t94c.P4L45EIN, t94c.P4L46Name, t94c.P4L46EIN, t94c.P4L47Name, t94c.P4L47EIN,
                       t94c.P4L48Name, t94c.P4L48EIN, t94c.P4L49Name, t94c.P4L49EIN, t94c.P4L50Name, t94c.P4L50EIN,
                       t94c.P4L51Name, t94c.P4L51EIN, t94c.P4L52Name, t94c.P4L52EIN, t94c.P4L53Name, t94c.P4L53EIN, 
                       t94c.P4L54Name, t94c.P4L54EIN, t94c.P4L55Name, t94c.P4L55EIN, t94c.P4L56Name, t94c.P4L56EIN,
                       t94c.P4L57Name, t94c.P4L57EIN, t94c.P4L58Name, t94c.P4L58EIN, t94c.P4L59Name, t94c.P4L59EIN,
                       t94c.P4L60Name, t94c.P4L60EIN, t94c.P4L61Name, t94c.P4L61EIN, t94c.P4L62Name, t94c.P4L62EIN,
                       t94c.P4L63Name, t94c.P4L63EIN, t94c.P4L64Name, t94c.P4L64EIN, t94c.P4L65Name, t94c.P4L65EIN,
                       t94c.IsCorrected, t94c.FILING
                  FROM BusinessEntity AS FilerEntity
                       INNER JOIN
                       Filer ON FilerEntity.Id = Filer.FilerEntityId
                       INNER JOIN
                       lkupStateOrProvince AS FilerState ON FilerEntity.AddressStateOrProvince = FilerState.StateOrProvinceCode
                       INNER JOIN
                       IrsFormData1094C AS t94c ON Filer.Id = t94c.FilerId
                 ORDER BY P_NAME;
				 COMMIT;"
    End Function

    ''' <summary>
    ''' Sets the partner site of the ACA test product key in the SoftwareProductKey table.
    ''' </summary>
    Public Shared Function UpdateAcaTestSites() As String
        ' An UPDATE changes only rows that already exist, so this is a no-op when no row has the
        ' matching CodeNumber. The two methods below behave the same way.
        Return "UPDATE SoftwareProductKey SET PartnerSite = 'testsite.partner.example' WHERE CodeNumber = '8496 3241 TEST';"
    End Function

    ''' <summary>
    ''' Sets the partner site of the LaserLink test product key in the SoftwareProductKey table.
    ''' </summary>
    Public Shared Function UpdateLaserLinkTestSites() As String
        Return "UPDATE SoftwareProductKey SET PartnerSite = 'testsite.partner.example' WHERE CodeNumber = '1762 1395 TEST';"
    End Function

    ''' <summary>
    ''' Sets the partner site of the TR test product key in the SoftwareProductKey table.
    ''' </summary>
    Public Shared Function UpdateTrTestSites() As String
        Return "UPDATE SoftwareProductKey SET PartnerSite = 'testsite.partner.example' WHERE CodeNumber = '6184 5972 TEST';"
    End Function

    ''' <summary>
    ''' Unlike the three methods above, this one inserts the row rather than updating it. INSERT ...
    ''' SELECT ... WHERE NOT EXISTS makes the insert idempotent, so a second run adds nothing. The
    ''' existence check compares all four values, so a row with the same CodeNumber but a different
    ''' PartnerName, PartnerSite or SoftwareTitle does not stop the insert.
    ''' </summary>
    Public Shared Function UpdateLaserLinkXlTestSites() As String
        Return "INSERT INTO SoftwareProductKey(Id, CodeNumber, PartnerName, PartnerSite, SoftwareTitle) 
            SELECT 14, '3581 7246 TEST', 'Testsite LLXL', 'testsite.partner.example', 'LSL' 
            WHERE NOT EXISTS(SELECT 1 FROM SoftwareProductKey 
            WHERE CodeNumber = '3581 7246 TEST' AND PartnerName = 'Testsite LLXL' 
            AND PartnerSite = 'testsite.partner.example' AND SoftwareTitle = 'LSL');"
    End Function

    ''' <summary>
    ''' TempExportPayer holds one row per recipient, so grouping by PId collapses it to one row per
    ''' payer. SQLite takes PName from one row of each group, which is consistent as long as every
    ''' row of a payer carries the same name.
    ''' </summary>
    Public Shared Function GetExportedPayerList() As String
        Return "SELECT PId, PName from TempExportPayer GROUP BY PId;"
    End Function

    ''' <summary>
    ''' Get all recipients for the filterId from TempExportPayer.
    ''' </summary>
    Public Shared Function GetExportedRecipientList(filterId As Integer) As String
        ' The payer id is concatenated between the two constant fragments. For filterId 7 the
        ' result ends with "WHERE PId = 7 GROUP BY Id;", which yields one row per TempExportPayer
        ' Id under that payer.
        Const sql1 As String = "SELECT RFIN AS TIN, RName1 AS 'Full Name', RName2 AS 'Alternate Name' from TempExportPayer WHERE PId = "
        Const sql2 As String = " GROUP BY Id;"
        Return sql1 & filterId & sql2
    End Function

    ''' <summary>
    ''' isExport 0 or 1 adds a WHERE on CompIsSelfComp. Any other value, for example -1, adds no
    ''' WHERE, so the query lists every filer. The GROUP BY removes duplicate filer/name pairs.
    ''' </summary>
    Public Shared Function GetPayersToExport(isExport As Integer) As String
        Dim script As String = "Select f.Id, bus.EntityName1 from Filer f "
        script &= "INNER JOIN BusinessEntity bus On bus.Id = f.FilerEntityId "
        If isExport = 0 Then
            script &= "WHERE bus.CompIsSelfComp = 0 "
        End If
        If isExport = 1 Then
            script &= "WHERE bus.CompIsSelfComp = 1 "
        End If
        script &= " GROUP BY f.Id, bus.EntityName1;"
        Return script
    End Function

    ''' <summary>
    ''' Filters on both the filer id and the recipient entity's own CompIsSelfComp flag. Unlike
    ''' GetPayersToExport, isExport is always applied here, so a value other than 0 or 1 matches no
    ''' rows unless the column holds that value.
    ''' </summary>
    Public Shared Function GetRecipientsOfPayersToExport(filerId As Integer, isExport As Integer) As String
        Return "Select Filer.Id As COMPFEDID, FilerEntity.EntityName1 As P_NAME,  
                RecipientEntity.Id as Id, RecipientEntity.CompIsSelfComp 
                FROM BusinessEntity AS RecipientEntity INNER JOIN 
                Recipient ON RecipientEntity.Id = Recipient.RecipientEntityId INNER JOIN 
                Filer ON Recipient.FilerId = Filer.Id INNER JOIN 
                BusinessEntity AS FilerEntity ON Filer.FilerEntityId = FilerEntity.Id 
                WHERE Filer.Id = " & filerId & " AND RecipientEntity.CompIsSelfComp = " & isExport
    End Function

    ''' <summary>
    ''' Returns one row when the filer exists and its own business entity's CompIsSelfComp equals
    ''' isExport; otherwise it returns nothing. Callers can use the row count as a check on the
    ''' flag.
    ''' </summary>
    Public Shared Function GetSinglePayerToExport(filerId As Integer, isExport As Integer) As String
        Return "SELECT Filer.Id AS COMPFEDID, FilerEntity.Id as Id 
                FROM BusinessEntity AS FilerEntity 
                INNER JOIN Filer ON Filer.FilerEntityId = FilerEntity.Id 
                WHERE Filer.Id = " & filerId & " AND FilerEntity.CompIsSelfComp = " & isExport
    End Function

    ''' <summary>
    ''' Joins the filer's recipients to the form table chosen by formType, so only filers that have
    ''' at least one form of that type are returned. Each formType test is independent and the
    ''' strings are distinct, so at most one join is added. The later clauses refer to the alias
    ''' frm, so formType must be one of the strings listed here.
    ''' </summary>
    Public Shared Function GetPayerByFormType(ByRef formType As String, ByVal isEfile As Integer) As String
        Dim script As String = "SELECT f.Id, bus.EntityName1 from Filer f INNER JOIN Recipient r ON f.id = r.FilerId "

        If formType = "W-2" Then
            script &= "INNER JOIN IrsFormDataW2 frm ON r.Id = frm.RecipientId "
        End If

        If formType = "1099-MISC" Then
            script &= "INNER JOIN IrsFormData1099Misc frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-NEC" Then
            script &= "INNER JOIN IrsFormData1099Nec frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-DIV" Then
            script &= "INNER JOIN IrsFormData1099Div frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-INT" Then
            script &= "INNER JOIN IrsFormData1099Int frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-B" Then
            script &= "INNER JOIN IrsFormData1099B frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-C" Then
            script &= "INNER JOIN IrsFormData1099C frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-R" Then
            script &= "INNER JOIN IrsFormData1099R frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-S" Then
            script &= "INNER JOIN IrsFormData1099S frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1098" Then
            script &= "INNER JOIN IrsFormData1098 frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1098-T" Then
            script &= "INNER JOIN IrsFormData1098t frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1099-G" Then
            script &= "INNER JOIN IrsFormData1099G frm ON r.Id = frm.RecipientId "
        End If
        If formType = "5498" Then
            script &= "INNER JOIN IrsFormData5498 frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1095-B" Then
            script &= "INNER JOIN IrsFormData1095B frm ON r.Id = frm.RecipientId "
        End If
        If formType = "1095-C" Then
            script &= "INNER JOIN IrsFormData1095C frm ON r.Id = frm.RecipientId "
        End If

        ' The filer's BusinessEntity join comes after the form join so that the name column is
        ' available for the GROUP BY at the end.
        script &= " INNER JOIN BusinessEntity bus ON bus.Id=f.FilerEntityId WHERE IsVoid = 0 "

        ' W-2 rows are picked by having a non-empty AmtWages rather than by the IsCorrected flag,
        ' which every other form type is filtered on.
        If formType <> "W-2" Then
            script &= " and frm.IsCorrected = 0 "
        Else
            script &= " and (frm.AmtWages NOT NULL AND frm.AmtWages <> '') "
        End If

        ' Same three-way rule as isExport elsewhere: 0 or 1 filters on IsEfile, and any other
        ' value includes forms regardless of their e-file state.
        If isEfile = 0 Then
            script &= " And IsEfile = 0 "
        End If
        If isEfile = 1 Then
            script &= " And IsEfile = 1 "
        End If
        script &= " GROUP BY f.Id,bus.EntityName1"
        Return script
    End Function

    ''' <summary>
    ''' Lists the recipients of one filer whose forms of formType are marked for e-filing. formType
    ''' is also echoed back as a literal FormType column, with each apostrophe doubled so that it
    ''' stays inside the SQL string. For example, "W-2" becomes the literal 'W-2'. The W-2 branch
    ''' has its own full query because it neither needs a per-type join choice nor filters on
    ''' IsCorrected.
    ''' </summary>
    Public Shared Function GetEmployeeEfileByFilter(ByRef formType As String, ByVal filterId As Integer) As String
        Dim script As String = String.Empty

        If formType = "W-2" Then
            script = "select  bus.TaxId As TIN, bus.PersNameFirst As FirstName, bus.PersNameLast As LastName, 
            bus.EntityName2 As CompanyName, bus2.EntityName1, bus2.EntityName2, '" & Replace(formType, "'", "''") & "' as FormType 
            from Recipient r INNER JOIN Filer f on r.FilerId = f.id 
            INNER JOIN IrsFormDataW2 frm ON r.Id = frm.RecipientId 
            INNER JOIN BusinessEntity bus ON bus.Id = r.RecipientEntityId 
            INNER JOIN BusinessEntity bus2 ON  bus2.Id = f.FilerEntityId 
            WHERE f.id = " & filterId & " And frm.IsEfile = 1;"
        End If

        ' Covers every other form type. The form-table join is chosen by the same equality chain
        ' used in GetPayerByFormType. The closing clauses, which add the recipient and filer
        ' entity joins, the filer id and the IsCorrected = 0 and IsEfile = 1 filters, are appended
        ' after that chain.
        If formType <> "W-2" Then
            script = "select  bus.TaxId As TIN, bus.PersNameFirst As FirstName, bus.PersNameLast As LastName, 
            bus.EntityName2 As CompanyName, bus2.EntityName1, bus2.EntityName2, '" & Replace(formType, "'", "''") & "' as FormType 
            from Recipient r INNER JOIN Filer f on r.FilerId = f.id "

            If formType = "1099-MISC" Then
                script &= "INNER JOIN IrsFormData1099Misc frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-NEC" Then
                script &= "INNER JOIN IrsFormData1099Nec frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-DIV" Then
                script &= "INNER JOIN IrsFormData1099Div frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-INT" Then
                script &= "INNER JOIN IrsFormData1099Int frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-B" Then
                script &= "INNER JOIN IrsFormData1099B frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-C" Then
                script &= "INNER JOIN IrsFormData1099C frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-R" Then
                script &= "INNER JOIN IrsFormData1099R frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-S" Then
                script &= "INNER JOIN IrsFormData1099S frm On r.Id = frm.RecipientId "
            End If
            If formType = "1098" Then
                script &= "INNER JOIN IrsFormData1098 frm On r.Id = frm.RecipientId "
            End If
            If formType = "1098-T" Then
                script &= "INNER JOIN IrsFormData1098t frm On r.Id = frm.RecipientId "
            End If
            If formType = "1099-G" Then
                script &= "INNER JOIN IrsFormData1099G frm On r.Id = frm.RecipientId "
            End If
            If formType = "5498" Then
                script &= "INNER JOIN IrsFormData5498 frm On r.Id = frm.RecipientId "
            End If
            If formType = "1095-B" Then
                script &= "INNER JOIN IrsFormData1095B frm On r.Id = frm.RecipientId "
            End If
            If formType = "1095-C" Then
                script &= "INNER JOIN IrsFormData1095C frm On r.Id = frm.RecipientId "
            End If
            script &= " INNER JOIN BusinessEntity bus ON bus.Id = r.RecipientEntityId 
                    INNER JOIN BusinessEntity bus2 ON  bus2.Id = f.FilerEntityId 
                    WHERE f.id = " & filterId & " And frm.IsCorrected = 0 and frm.IsEfile = 1;"
        End If
        Return script
    End Function

    ''' <summary>
    ''' Builds the pick list of one filer's recipients, each as an id plus a display label. When the
    ''' last name is NULL or empty, the label is TaxId-EntityName2. Otherwise it is TaxId-First
    ''' Middle Last. IFNULL on the middle name keeps a missing middle name from turning the whole
    ''' label NULL under SQLite's || rules. For example, TaxId 123, Ann, NULL and Lee give "123-Ann
    ''' Lee", with two spaces.
    ''' </summary>
    Public Shared Function GetEmployeeToExport(ByRef filerId As Integer, ByRef isExport As Integer, ByRef sort As String) As String
        Dim script As String = "Select r.Id As fid, 
                case when (bus.PersNameLast is Null or bus.PersNameLast = '') 
                then bus.TaxId || '-' || bus.EntityName2 
                else bus.TaxId || '-' || bus.PersNameFirst || ' ' || IFNULL(bus.PersNameMiddle, '') || ' ' || bus.PersNameLast end 
                as TaxIdAndEntityName from Recipient r INNER JOIN Filer f on r.FilerId = f.id "
        script &= " INNER JOIN BusinessEntity bus ON bus.Id = r.RecipientEntityId WHERE f.id = " & filerId
        ' isExport 0 or 1 narrows by CompIsSelfComp; other values keep all of the filer's
        ' recipients.
        If isExport = 0 Then
            script &= " And bus.CompIsSelfComp = 0 "
        End If
        If isExport = 1 Then
            script &= " AND bus.CompIsSelfComp = 1 "
        End If
        ' Maps the UI sort labels to columns. Any unrecognized label, including an empty one,
        ' falls back to TaxId, the same as "TIN".
        If sort = "TIN" Then
            script &= " ORDER BY bus.TaxId"
        ElseIf sort = "First Name" Then
            script &= " ORDER BY bus.PersNameFirst"
        ElseIf sort = "Last Name" Then
            script &= " ORDER BY bus.PersNameLast"
        ElseIf sort = "Company Name" Then
            script &= " ORDER BY bus.EntityName2"
        Else
            script &= " ORDER BY bus.TaxId"
        End If

        Return script
    End Function

    ''' <summary>
    ''' Produces one row per recipient of the filer whose id is formId. Each row holds payer (P*)
    ''' and recipient (R*) columns aliased to the TempExportPayer naming read by
    ''' GetExportedPayerList and GetExportedRecipientList. FormType is the constant
    ''' 'Payers_Recipients'. PName joins EntityName1 and EntityName2 with a space and becomes NULL
    ''' if either part is NULL.
    ''' </summary>
    Public Shared Function CollectRecipientsOfPayerToExport(ByVal formId As Integer) As String
        Return "SELECT rbus.Id, pbus.Id as PId, 'Payers_Recipients' as FormType, pbus.TaxId as PFIN, 
                pbus.EntityName1 || ' ' || pbus.EntityName2 as PName, 
	            pbus.AddressStreetLine1 as PAddress1, pbus.AddressStreetLine2 as PAddress2, 
	            pbus.AddressCity as PCity, pbus.AddressStateOrProvince as PState, 
	            pbus.AddressPostalCode as PZip, pbus.Phone as PPhone, '' as PPhoneExt, rbus.TaxId as RFIN, 
       	        rbus.PersNameFirst as RName1, rbus.PersNameLast as RName2, rbus.EMail as REmail, 
	            rbus.AddressStreetLine1 as RAddress1, rbus.AddressStreetLine2 as RAddress2, 
	            rbus.AddressCity as RCity, rbus.addressStateOrProvince as RState, 
	            rbus.AddressCountryCode as RCountry, rbus.AddressPostalCode as RZip, rbus.Phone as RPhone, 
       	        '' as RPhoneExt, rbus.ControlId as RAccountNo, rbus.EntityName2 as RcompName  
                FROM BusinessEntity rbus INNER JOIN
                         Recipient r ON r.RecipientEntityId = rbus.id INNER JOIN
                         Filer f ON r.FilerId = f.Id INNER JOIN
                         BusinessEntity pbus ON f.FilerEntityId = pbus.Id    
                         WHERE f.id = " & formId
    End Function

    ''' <summary>
    ''' Same column list as CollectRecipientsOfPayerToExport, but filtered on the Recipient id
    ''' instead of the Filer id, so it yields at most one row per recipient.
    ''' </summary>
    Public Shared Function CollectRecipientsToExport(ByVal formId As Integer) As String
        Return "SELECT rbus.Id, pbus.Id as PId, 'Payers_Recipients' as FormType, pbus.TaxId as PFIN, 
                pbus.EntityName1 || ' ' || pbus.EntityName2 as PName, 
	            pbus.AddressStreetLine1 as PAddress1, pbus.AddressStreetLine2 as PAddress2, 
	            pbus.AddressCity as PCity, pbus.AddressStateOrProvince as PState, 
	            pbus.AddressPostalCode as PZip, pbus.Phone as PPhone, '' as PPhoneExt, rbus.TaxId as RFIN, 
       	        rbus.PersNameFirst as RName1, rbus.PersNameLast as RName2, rbus.EMail as REmail, 
	            rbus.AddressStreetLine1 as RAddress1, rbus.AddressStreetLine2 as RAddress2, 
	            rbus.AddressCity as RCity, rbus.addressStateOrProvince as RState, 
	            rbus.AddressCountryCode as RCountry, rbus.AddressPostalCode as RZip, rbus.Phone as RPhone, 
       	        '' as RPhoneExt, rbus.ControlId as RAccountNo, rbus.EntityName2 as RcompName  
                FROM BusinessEntity rbus INNER JOIN
                         Recipient r ON r.RecipientEntityId = rbus.id INNER JOIN
                         Filer f ON r.FilerId = f.Id INNER JOIN
                         BusinessEntity pbus ON f.FilerEntityId = pbus.Id    
                         WHERE r.id = " & formId
    End Function

    ''' <summary>
    ''' Resolves formType to its table name with the same equality chain as the queries above, then
    ''' sets IsEfile on the single form row whose Id is id. The result is the flag that
    ''' GetPayerByFormType and GetEmployeeEfileByFilter filter on. The 1098-T name is spelled
    ''' IrsFormData1098T here and IrsFormData1098t elsewhere, and SQLite matches table names
    ''' case-insensitively. filerId is not used in the statement.
    ''' </summary>
    Public Shared Function UpdateFormToEfile(ByRef formType As String, ByRef id As Integer, ByRef isEfile As Integer, ByRef filerId As Integer) As String
        Dim script = String.Empty
        If formType = "W-2" Then
            script = "IrsFormDataW2 "
        End If

        If formType = "1099-MISC" Then
            script = "IrsFormData1099Misc "
        End If
        If formType = "1099-NEC" Then
            script = "IrsFormData1099Nec "
        End If
        If formType = "1099-DIV" Then
            script = "IrsFormData1099Div "
        End If
        If formType = "1099-INT" Then
            script = "IrsFormData1099Int "
        End If
        If formType = "1099-B" Then
            script = "IrsFormData1099B "
        End If
        If formType = "1099-C" Then
            script = "IrsFormData1099C "
        End If
        If formType = "1099-R" Then
            script = "IrsFormData1099R "
        End If
        If formType = "1099-S" Then
            script = "IrsFormData1099S "
        End If
        If formType = "1098" Then
            script = "IrsFormData1098 "
        End If
        If formType = "1098-T" Then
            script = "IrsFormData1098T "
        End If
        If formType = "1099-G" Then
            script = "IrsFormData1099G "
        End If
        If formType = "5498" Then
            script = "IrsFormData5498 "
        End If
        If formType = "1095-B" Then
            script = "IrsFormData1095B "
        End If
        If formType = "1095-C" Then
            script = "IrsFormData1095C "
        End If

        Return "Update " & script & " SET IsEfile = " & isEfile & " WHERE Id = " & id
    End Function

    ''' <summary>
    ''' Sets the CompIsSelfComp flag that the export queries in this class filter on. For example,
    ''' isExport 1 puts the entity among those GetPayersToExport(1) returns.
    ''' </summary>
    Public Shared Function UpdateBusinessEntityExport(ByRef id As Integer, ByRef isExport As Integer) As String
        Return "Update BusinessEntity SET CompIsSelfComp = " & isExport & " WHERE Id = " & id
    End Function

    ''' <summary>
    ''' Removes a single TempExportPayer row by its Id, which is the Id column that
    ''' GetExportedRecipientList groups on.
    ''' </summary>
    Public Shared Function DeleteTempExportData(ByRef id As Integer) As String
        Return "DELETE FROM TempExportPayer WHERE Id = " & id
    End Function

    ''' <summary>
    ''' IF NOT EXISTS keeps existing deadline rows, so this can run on every start-up without losing
    ''' data.
    ''' </summary>
    Public Shared Function CreateFilingDeadlineTable() As String
        Return "CREATE TABLE IF NOT EXISTS FilingDeadlines (
                Id               INTEGER      PRIMARY KEY AUTOINCREMENT NOT NULL,
                FormType         VARCHAR (20),
                RecipientCopy    VARCHAR (25),
                PaperFiling      VARCHAR (25),
                ElectronicFiling VARCHAR (25),
                SoftwareVersion  VARCHAR (25));"
    End Function

    ''' <summary>
    ''' The table is dropped and recreated on every call, so any earlier W-3 totals are discarded.
    ''' The caller must run the two statements as one batch. The BOOLEAN and BIT flags default to 0,
    ''' and DECIMAL (16, 2) holds the summed amounts. In SQLite these declared types only set column
    ''' affinity and do not enforce size.
    ''' </summary>
    Public Shared Function CreateTempW3() As String
        Return "DROP TABLE IF EXISTS TempW3;
				CREATE TABLE TempW3 (
                Id                       INTEGER         PRIMARY KEY AUTOINCREMENT NOT NULL,
                FilerId                  INT,
                ControlNo                VARCHAR (11)    COLLATE NOCASE,
                is941                    BOOLEAN         DEFAULT (0),
                isMilitary               BOOLEAN         DEFAULT (0),
                is943                    BOOLEAN         DEFAULT (0),
                is944                    BOOLEAN         DEFAULT (0),
                isCT1                    BOOLEAN         DEFAULT (0),
                isHousehold              BOOLEAN         DEFAULT (0),
                isMedicare               BOOLEAN         DEFAULT (0),
                isNoneApply              BOOLEAN         DEFAULT (0),
                is501c                   BOOLEAN         DEFAULT (0),
                isNon501c                BOOLEAN         DEFAULT (0),
                isStateLocal             BOOLEAN         DEFAULT (0),
                isFederal                BOOLEAN         DEFAULT (0),
                IsSickPay                BIT             DEFAULT (0),
                W2Num                    INTEGER,
                Establishment            VARCHAR (30)    COLLATE NOCASE,
                OtherEIN                 VARCHAR (11)    COLLATE NOCASE,
                OfficeOnly               VARCHAR (30)    COLLATE NOCASE,
                EmployerFaxNum           VARCHAR (30)    COLLATE NOCASE,
                SumWages                 DECIMAL (16, 2),
                SumFedIncomeTWH          DECIMAL (16, 2),
                SumSSWages               DECIMAL (16, 2),
                SumSSTWH                 DECIMAL (16, 2),
                SumMedicareWagesTips     DECIMAL (16, 2),
                SumMedicareTWH           DECIMAL (16, 2),
                SumSSTips                DECIMAL (16, 2),
                SumAllocatedTips         DECIMAL (16, 2),
                SumDependentCareBenefits DECIMAL (16, 2),
                SumNonqualifiedPlans     DECIMAL (16, 2),
                SumDeferred              DECIMAL (16, 2),
                ThirdPartySickPay        VARCHAR (30)    COLLATE NOCASE,
                AmtThirdPartyIncomeTax   DECIMAL (16, 2),
                StateCode                VARCHAR (2),
                StateId                  VARCHAR (20),
                SumStateWages            DECIMAL (16, 2),
                SumStateTax              DECIMAL (16, 2),
                SumLocalWages            DECIMAL (16, 2),
                SumLocalTax              DECIMAL (16, 2),
                IsEfile                  BOOLEAN);"
    End Function
End Class
