''' <summary>
''' Checks the SQL text that QueryBuilder returns by running it through db and reading back tables
''' and views. Each test seeds filers, recipients and forms, partly through the Nec and W2 helpers.
''' Tests that read a view first run the script that creates or rebuilds it, so the order is always
''' seed, rebuild, then query. Ids turns the first column of a result into one comma list, so a row
''' set can be compared as a single string. The last test finds the view scripts by reflection and
''' runs all of them on the schema.
''' </summary>
Public Class QueryBuilderTests
    Private ReadOnly db As New TestDb

    ''' <summary>
    ''' Inserts one 1099-NEC form with a fixed withholding of 10 and ClientId '01', and returns its
    ''' new Id, read by last_insert_rowid in the same command. Later totals, such as the 20.00
    ''' withholding, depend on that 10.
    ''' </summary>
    Private Function Nec(recipientId As Long, amount As Decimal, finished As Integer, efile As Integer,
                         Optional corrected As Integer = 0) As Long
        Return CLng(db.Scalar("INSERT INTO IrsFormData1099Nec (RecipientId, AmtNonECompensation, AmtFederalIncomeTaxWithheld,
            IsFinished, IsEFile, IsCorrected, ClientId) VALUES (@p0, @p1, 10, @p2, @p3, @p4, '01'); SELECT last_insert_rowid();",
            recipientId, amount, finished, efile, corrected))
    End Function

    ''' <summary>
    ''' Inserts a W-2 that is always finished; wages is Object so that a test can pass Nothing and
    ''' store a null wage amount.
    ''' </summary>
    Private Function W2(recipientId As Long, wages As Object, efile As Integer, Optional void As Integer = 0) As Long
        Return CLng(db.Scalar("INSERT INTO IrsFormDataW2 (RecipientId, AmtWages, IsEFile, IsVoid, IsFinished, ClientId)
            VALUES (@p0, @p1, @p2, @p3, 1, '01'); SELECT last_insert_rowid();", recipientId, wages, efile, void))
    End Function

    ''' <summary>
    ''' Joins the first column of every row with commas, so that Ids compare as one string such as
    ''' "1,2".
    ''' </summary>
    Private Shared Function Ids(table As DataTable) As String
        Return String.Join(",", table.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Function

    <Fact>
    Public Sub PreparerUpgradeAddsOptionToEfileAndKeepsRows()
        ' Before the upgrade the option query must fail. The inserted name carries an apostrophe
        ' to check quoting.
        db.Run(QueryBuilder.CreatePeparerRecord("Jo's Payroll"))
        Assert.ThrowsAny(Of Exception)(Sub() db.Run(QueryBuilder.IsExistedOptionToEfile()))

        db.Run(QueryBuilder.CreateOptionToEfilePreparer())

        ' After the upgrade every preparer row reads NotNow. Ids 1 and 2 show that both rows were
        ' kept, with the inserted record second.
        Assert.All(db.Run(QueryBuilder.IsExistedOptionToEfile()).Rows.Cast(Of DataRow),
                   Sub(r) Assert.Equal("NotNow", r(0)))
        Dim rows = db.Run(QueryBuilder.GetPreparer() & " ")
        Assert.Equal("1,2", Ids(rows))
        Assert.Equal("Jo's Payroll", rows.Rows(1)("SoftwareTitle"))
    End Sub

    <Fact>
    Public Sub ReferenceReloadsReplaceRowsAndRestartNumbering()
        ' Running each reload twice and still getting the same count, with the first Id back at 1,
        ' shows that a reload replaces the rows and restarts numbering instead of appending.
        db.Run(QueryBuilder.FillUpDeadLines())
        db.Run(QueryBuilder.FillUpDeadLines())
        Dim deadlines = db.Run(QueryBuilder.CheckDeadlineTable())
        Assert.Equal(23, deadlines.Rows.Count)
        Assert.Equal(1L, deadlines.Rows(0)("Id"))

        db.Run(QueryBuilder.InsertNewProductKeys())
        db.Run(QueryBuilder.InsertNewProductKeys())
        Assert.Equal(13L, db.Scalar("SELECT COUNT(*) FROM SoftwareProductKey"))

        ' Two prefixes added by hand must be gone after UpdateFedIdList, so the list is rewritten
        ' rather than merged.
        db.Run("INSERT INTO lkupEinValidPrefix (EinPrefix) VALUES (@p0), (@p1)", "69", "70")
        db.Run(QueryBuilder.UpdateFedIdList())
        Assert.Equal(0L, db.Scalar("SELECT COUNT(*) FROM lkupEinValidPrefix WHERE EinPrefix IN ('69', '70')"))
    End Sub

    <Fact>
    Public Sub TotalsViewSumsOnlyFinishedFormsAsMoneyText()
        Dim filer = db.Filer("Acme")
        Dim rcp = db.Recipient(filer, "Ann", "Lee")
        ' Only the two finished forms count: 100.50 + 200.00 = 300.50, and their two fixed
        ' withholdings give 20.00. The unfinished 1000 form and Unfinished Co's only form are left
        ' out, so a single totals row remains.
        Nec(rcp, 100.5D, 1, 1)
        Nec(rcp, 200D, 1, 0)
        Nec(rcp, 1000D, 0, 1)
        Nec(db.Recipient(db.Filer("Unfinished Co"), "Bo", "Kim"), 5D, 0, 0)

        db.Run(QueryBuilder.ModifyView1099NecTotals())

        Dim totals = db.Run("SELECT * FROM IrsForm1099NecTotals")
        Assert.Equal(1, totals.Rows.Count)
        Assert.Equal("300.50", totals.Rows(0)("NonECompensation"))
        Assert.Equal("20.00", totals.Rows(0)("FEDTX_WH"))
        Assert.Equal(2L, totals.Rows(0)("CountOfCOMPFEDID"))
    End Sub

    <Fact>
    Public Sub PerRecipientViewGivesEachAmountAsStored()
        Dim filer = db.Filer("Acme")
        Nec(db.Recipient(filer, "Ann", "Lee"), 30000D, 1, 0)
        Nec(db.Recipient(filer, "Bo", "Kim"), 12000.75D, 1, 0)

        db.Run(QueryBuilder.CreateView1099Nec())

        ' Whole amounts come back as Long (30000) and fractional ones as Double (12000.75). Paid
        ' adds the fixed withholding of 10, giving 30010 and 12010.75.
        Dim view = db.Run("SELECT Non_Emp, Non_Emp + FEDTX_WH AS Paid FROM viewForm1099NecPerRecipientPerFiler ORDER BY PERSID")
        Assert.Equal({30000L, 30010L, 12000.75, 12010.75}, view.Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray))
    End Sub

    <Theory>
    <InlineData("0", 1L, 100.0)>
    <InlineData("1", 1L, 50.0)>
    <InlineData("", 2L, 150.0)>
    Public Sub DataForAllFiltersByFilingMethod(method As String, forms As Long, total As Double)
        Dim filer = db.Filer("Acme")
        Dim rcp = db.Recipient(filer, "Ann", "Lee")
        ' For Acme, method "0" picks the 100 form stored with IsEFile 1, "1" picks the 50 form
        ' with IsEFile 0, and empty text picks both, 150. The other filer's 7 falls outside
        ' @FilerId, and WithNEC stays 1 for Acme's one recipient.
        Nec(rcp, 100D, 1, 1)
        Nec(rcp, 50D, 1, 0)
        Nec(db.Recipient(db.Filer("Other"), "Bo", "Kim"), 7D, 1, 1)

        Dim byName = DbUtils.ExecuteSqLiteDataset(db.ConnString, QueryBuilder.Get1099NecDataForAll(method),
                                                  New Dictionary(Of String, Object) From {{"@FilerId", filer}}).Tables(0).Rows(0)

        Assert.Equal(forms, byName("totalForms"))
        Assert.Equal(total, CDbl(byName("TotalAmount")))
        Assert.Equal(1L, byName("WithNEC"))
    End Sub

    <Fact>
    Public Sub ExportQueriesFollowTheExportMark()
        Dim acme = db.Filer("Acme")
        db.Filer("Beta")
        Dim rcp = db.Recipient(acme, "Ann", "Lee")
        Dim acmeEntity = CInt(db.Scalar("SELECT FilerEntityId FROM Filer WHERE Id = @p0", acme))
        ' Only Acme's entity is marked. GetPayersToExport(1) then returns just Acme, 0 returns one
        ' row and 2 returns both filers.
        db.Run(QueryBuilder.UpdateBusinessEntityExport(acmeEntity, 1))

        Assert.Equal(acme.ToString(), Ids(db.Run(QueryBuilder.GetPayersToExport(1))))
        Assert.Equal(1, db.Run(QueryBuilder.GetPayersToExport(0)).Rows.Count)
        Assert.Equal(2, db.Run(QueryBuilder.GetPayersToExport(2)).Rows.Count)
        Assert.Equal(1, db.Run(QueryBuilder.GetSinglePayerToExport(CInt(acme), 1)).Rows.Count)
        Assert.Equal(1, db.Run(QueryBuilder.GetRecipientsOfPayersToExport(CInt(acme), 0)).Rows.Count)
        ' The tax id comes back with dashes and joined to the names, with two spaces between Ann
        ' and Lee.
        Assert.Equal("123-45-6789-Ann  Lee", db.Run(QueryBuilder.GetEmployeeToExport(CInt(acme), 0, "Last Name")).Rows(0)("TaxIdAndEntityName"))

        Dim collected = db.Run(QueryBuilder.CollectRecipientsOfPayerToExport(CInt(acme)))
        Assert.Equal(1, collected.Rows.Count)
        Assert.Equal("123-45-6789", collected.Rows(0)("RFIN"))
        Assert.Equal(DBNull.Value, collected.Rows(0)("PName"))
        Assert.Equal("Lee", db.Run(QueryBuilder.CollectRecipientsToExport(CInt(rcp))).Rows(0)("RName2"))
    End Sub

    <Fact>
    Public Sub PayerByFormTypeUsesWagesForW2AndCorrectionsOtherwise()
        Dim paper = db.Filer("Paper Co")
        ' Four filers with one W-2 each: paper, e-filed, voided, and one with null wages. The
        ' voided and null-wage forms never bring their filer into any result.
        W2(db.Recipient(paper, "Ann", "Lee"), 1000D, 0)
        Dim efiler = db.Filer("Efile Co")
        W2(db.Recipient(efiler, "Bo", "Kim"), 2000D, 1)
        Dim voided = db.Filer("Void Co")
        W2(db.Recipient(voided, "Cy", "Day"), 3000D, 0, 1)
        Dim noWages = db.Filer("No Wages Co")
        W2(db.Recipient(noWages, "Di", "Fox"), Nothing, 0)

        Assert.Equal(paper.ToString(), Ids(db.Run(QueryBuilder.GetPayerByFormType("W-2", 0))))
        Assert.Equal(efiler.ToString(), Ids(db.Run(QueryBuilder.GetPayerByFormType("W-2", 1))))
        ' Mode 2 returns both the paper and the e-file filer. The ORDER BY is appended to the
        ' returned text, so the query must end where another clause can follow.
        Assert.Equal(paper & "," & efiler, Ids(db.Run(QueryBuilder.GetPayerByFormType("W-2", 2) & " ORDER BY f.Id")))

        Dim necFiler = db.Filer("Nec Co")
        Nec(db.Recipient(necFiler, "Ed", "Gee"), 10D, 1, 1)
        ' Paper Co's corrected 1099-NEC does not put Paper Co in the mode 1 result; only Nec Co
        ' appears, with its plain e-filed form.
        Nec(db.Recipient(paper, "Fa", "Hu"), 10D, 1, 1, corrected:=1)
        Assert.Equal(necFiler.ToString(), Ids(db.Run(QueryBuilder.GetPayerByFormType("1099-NEC", 1))))
    End Sub

    <Fact>
    Public Sub UpdateFormToEfileMarksTheFormForTheEfileList()
        Dim filer = db.Filer("Acme")
        Dim form = Nec(db.Recipient(filer, "Ann", "O'Lee"), 10D, 1, 0)
        ' The finished paper form is absent from the e-file list until UpdateFormToEfile sets it
        ' to 1. The name O'Lee checks that the apostrophe survives.
        Assert.Empty(db.Run(QueryBuilder.GetEmployeeEfileByFilter("1099-NEC", CInt(filer))).Rows)

        db.Run(QueryBuilder.UpdateFormToEfile("1099-NEC", CInt(form), 1, CInt(filer)))

        Dim listed = db.Run(QueryBuilder.GetEmployeeEfileByFilter("1099-NEC", CInt(filer)))
        Assert.Equal("O'Lee", listed.Rows(0)("LastName"))
        Assert.Equal("1099-NEC", listed.Rows(0)("FormType"))
        Dim w2form = W2(db.Recipient(filer, "Bo", "Kim"), 5D, 0)
        db.Run(QueryBuilder.UpdateFormToEfile("W-2", CInt(w2form), 1, CInt(filer)))
        Assert.Single(db.Run(QueryBuilder.GetEmployeeEfileByFilter("W-2", CInt(filer))).Rows)
    End Sub

    <Fact>
    Public Sub W3CTotalsForAllStatesOrOneStatePair()
        Dim filer = db.Filer("Acme")
        Dim add = Sub(rcp As Long, state As String, reported As Decimal, printed As Integer)
                      db.Run("INSERT INTO IrsFormDataW2C (RecipientId, YearCorrected, IsPrinted, WagesReported, WagesCorrect,
                          StateCode1Reported, StateCode1Correct, AmtStateTax1Reported, AmtStateTax2Reported, AmtStateTax1Correct,
                          AmtStateTax2Correct, ReportedCodeA, ReportedAmtA, CorrectCodeB, CorrectAmtB)
                          VALUES (@p0, '2024', @p1, @p2, @p2 + 50, @p3, @p3, 30, 12, 40, 0, 'D', 5, 'D', 7)",
                          rcp, printed, reported, state)
                  End Sub
        ' In the all-states call (last argument 2) only the two printed rows count. Wages reported
        ' are 100 + 200 = 300 and wages correct are 150 + 250 = 400. State tax is 2 × (30 + 12) =
        ' 84, and code amounts are 2 × 5 = 10. Cy's unprinted 400 is left out.
        add(db.Recipient(filer, "Ann", "Lee"), "DE", 100D, 1)
        add(db.Recipient(filer, "Bo", "Kim"), "PA", 200D, 1)
        add(db.Recipient(filer, "Cy", "Day"), "PA", 400D, 0)
        db.Run("INSERT INTO IrsFormDataW3C (FilerId, YearCorrected, EinCorrect) VALUES (@p0, '2024', '98-7654321')", filer)

        Dim all = db.Run(QueryBuilder.GetW3CTaxDataForPrinting(CInt(filer), "", "", "", "", "2024", 2)).Rows(0)
        Assert.Equal(300.0, CDbl(all("SumWagesReported")))
        Assert.Equal(400.0, CDbl(all("SumWagesCorrect")))
        Assert.Equal(84.0, CDbl(all("SumStateTaxReported")))
        Assert.Equal(10.0, CDbl(all("SumCodeAmtReported")))
        Assert.Equal(2.0, CDbl(all("HasCodeCorrect")))
        Assert.Equal("98-7654321", all("EinCorrect"))
        Assert.Equal(2L, all("w2cNum"))

        ' The PA pair keeps only Bo's printed PA row, giving 200 reported and CorrectAmtB 7. A
        ' DE/PA pair matches no row at all.
        Dim pa = db.Run(QueryBuilder.GetW3CTaxDataForPrinting(CInt(filer), "PA", "1", "PA", "2", "2024", 1)).Rows(0)
        Assert.Equal(200.0, CDbl(pa("SumWagesReported")))
        Assert.Equal(7.0, CDbl(pa("SumCodeAmtCorrect")))
        Assert.Equal("PA", pa("StateCodeCorrect"))
        Assert.Empty(db.Run(QueryBuilder.GetW3CTaxDataForPrinting(CInt(filer), "DE", "", "PA", "", "2024", 1)).Rows)
    End Sub

    <Fact>
    Public Sub Table1099RRebuildKeepsRowsAndViewShowsKnownCountriesOnly()
        Dim filer = db.Filer("Acme")
        Dim insert = "INSERT INTO IrsFormData1099R (Id, RecipientId, IsFATCA, AmtGrossDistribution, IsNotDetermined, IsTotalDistribution,
            IsIRASEPSIMPLE, IsVoid, IsCorrected, TaxYear, IsPrinted, ClientId, IsEFile, IsFinished)
            VALUES (@p0, @p1, 0, @p2, 0, 0, 0, 0, 0, 2025, 0, '01', 0, 1)"
        ' Ids 7 and 9 are set explicitly so that the rebuild can be seen to keep them. Bo's
        ' recipient gets country ZZ.
        db.Run(insert, 7, db.Recipient(filer, "Ann", "Lee"), 1200D)
        db.Run(insert, 9, db.Recipient(filer, "Bo", "Kim", "ZZ"), 800D)

        db.Run(QueryBuilder.CreateTable1099R())
        db.Run(QueryBuilder.CreateView1099R())
        db.Run(QueryBuilder.ModifyView1099RTotals())

        ' The view lists only Lee, leaving out the ZZ recipient, with an empty PaymentDate. The
        ' totals view still sums both forms, 1200 + 800 = 2000.00, and the recipient index must
        ' exist after the rebuild.
        Assert.Equal("7,9", Ids(db.Run("SELECT Id FROM IrsFormData1099R ORDER BY Id")))
        Dim view = db.Run("SELECT R_LNAME, AmtGrossDistribution, PaymentDate FROM viewForm1099rPerRecipientPerFiler")
        Assert.Equal("Lee", view.Rows.Cast(Of DataRow).Single()("R_LNAME"))
        Assert.Equal("", view.Rows(0)("PaymentDate"))
        Assert.Equal("2000.00", db.Scalar("SELECT GrossDistribution FROM IrsForm1099rTotals"))
        Assert.Equal(1L, db.Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name = 'IX_FK_IrsFormData1099RRecipient'"))
    End Sub

    <Fact>
    Public Sub EveryRebuildScriptRunsOnTheShippedSchema()
        ' Finds every public static parameterless method whose name starts with CreateView or
        ' ModifyView. The expected count catches a script that was added or renamed without this
        ' test.
        Dim scripts = GetType(QueryBuilder).GetMethods().
            Where(Function(m) m.IsStatic AndAlso m.GetParameters().Length = 0 AndAlso
                              (m.Name.StartsWith("CreateView") OrElse m.Name.StartsWith("ModifyView"))).ToList()
        Assert.Equal(29, scripts.Count)
        ' A database made before the 1094-C view existed.
        db.Run("DROP VIEW viewForm1094CPerRecipientPerFiler")
        For Each m In scripts
            db.Run(CStr(m.Invoke(Nothing, Nothing)))
        Next
        db.Run(QueryBuilder.ModifyTable1099Int())
        ' Selecting from each view makes SQLite resolve its definition, so a view that refers to a
        ' missing column fails here.
        For Each made In db.Run("SELECT name FROM sqlite_master WHERE type = 'view'").Rows.Cast(Of DataRow)
            db.Run("SELECT * FROM " & made(0).ToString())
        Next
    End Sub
End Class
