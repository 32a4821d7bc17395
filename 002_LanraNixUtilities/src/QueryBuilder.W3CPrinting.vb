Partial Public Class QueryBuilder

  'This DecimalString constant is used by the CASE statements in several methods to remove trailing zeros from the strings
  'when they are created.  This was done to help decrease the occurrence of the "out of memory" exceptions that have been
  'recently occurring when running the Update Process

#Region "Print Batch W-2C's Region"

  ''' <summary>
  ''' Builds the SQLite text that totals one filer's corrected statements for one year. It runs
  ''' nothing. Text inputs go in as literals with each single quote doubled, so x'y becomes 'x''y'
  ''' and stays one literal. filerId and employeeCount are Integers, so they go in unquoted. The
  ''' query returns at most one row: sw2c holds the money totals, sw2ccodes holds the coded-amount
  ''' totals, and the IrsFormDataW3C columns come last.
  ''' </summary>
  Public Shared Function GetW3CTaxDataForPrinting(ByRef filerId As Integer, ByRef statecode As String, ByRef stateid As String,
                                                  ByRef statecodeCorrected As String, ByRef stateidCorrected As String, ByRef yearCorrected As String, employeeCount As Integer) As String
    'This method pulls all of the data for the Employer on Page 1

    Dim SqlText As String = "select sw2c.*, w3c.FilerId, w3c.IsSickPay, '" & Replace(yearCorrected, "'", "''") & "' as YearCorrected, w3c.EinCorrect, w3c.EinReported, 
            w3c.StateCodeReported, w3c.EstablishmentReported, w3c.EstablishmentCorrect, w3c.StateIdReported, 
            w3c.StateCodeCorrect, w3c.StateIdCorrect,
            w3c.Explanation1, w3c.Explanation2, w3c.IsYes, w3c.IsNo, w3c.ReturnDate, w3c.EmployerFaxNum, w3c.FILING, 
            w3c.ThirdPartyTaxReported, w3c.ThirdPartyTaxCorrect,  
            sw2ccodes.SumCodeAmtReported, sw2ccodes.SumCodeAmtCorrect, sw2ccodes.HasCodeReported, 
            sw2ccodes.HasCodeCorrect 
            from (select f.Id, f.TaxId, f.name1, f.name2, f.address1, f.address2, f.city, 
            f.CountryCode, f.state, f.zip, f.Type, f.Kind, f.Phone, f.contactname, f.CompContactEmail," & vbTab & "f.EmployerFaxNum, "

    ' statecodeCorrected must not be Nothing, because its Length is read. An empty string means
    ' every state is included. In that case statecode, stateid and stateidCorrected are not used
    ' at all.
    If statecodeCorrected.Length > 0 Then
      ' These are constant literals, so they do not need to appear in the group by that closes
      ' this subquery. Only the two codes take part in the filters; the two ids are only passed
      ' through to the output.
      SqlText = SqlText + "'" + Replace(statecodeCorrected, "'", "''") + "' as StateCodeCorrect, '" + Replace(stateidCorrected, "'", "''") + "' as StateIdCorrect, "
      ' The reported code and id are added the same way, as quoted literals with each single quote
      ' doubled, so a reported code of O'X becomes 'O''X'. With this line the sw2c subquery
      ' carries StateCodeCorrect, StateIdCorrect, StateCodeReported and StateIdReported. The outer
      ' select then returns them through sw2c.* next to the w3c columns of the same names, so the
      ' result holds two columns with each of those names. When statecodeCorrected is empty, all
      ' four of these columns are missing from sw2c, and only the w3c versions remain.
      SqlText = SqlText + "'" + Replace(statecode, "'", "''") + "' as StateCodeReported, '" + Replace(stateid, "'", "''") + "' as StateIdReported, "
    End If

    ' Each state and local total adds the slot 1 sum to the slot 2 sum, since a statement
    ' carries two state slots and two local slots. For example, state tax slot 1 summing to 300
    ' and slot 2 to 120 gives SumStateTaxReported 420.
    SqlText = SqlText + "SUM(w2c.WagesReported) as SumWagesReported, 
                SUM(w2c.FederalTaxReported) as SumFedTaxTWHReported, 
                SUM(w2c.SSWagesReported) as SumSSWagesReported, 
                SUM(w2c.SStaxReported) as SumSSTWHReported, 
                SUM(w2c.MedicareWagesReported) as SumMedicareWagesTipsReported, 
                SUM(w2c.MedicareTaxReported) as SumMedicareTWHReported, 
                SUM(w2c.SStipsReported) as SumSSTipsReported, 
                SUM(w2c.AllocatedTipsReported) as SumAllocatedTipsReported, 
                SUM(w2c.DependentCareReported) as SumDependentCareBenefitsReported, 
                SUM(w2c.NonqualifiedPlansReported) as SumNonqualifiedPlansReported, 
                SUM(w2c.AmtStateTax1Reported) + SUM(w2c.AmtStateTax2Reported) as SumStateTaxReported, 
                SUM(w2c.AmtStateWages1Reported) + SUM(w2c.AmtStateWages2Reported) as SumStateWagesReported, 
                SUM(w2c.AmtLocalWages1Reported) + SUM(w2c.AmtLocalWages2Reported) as SumLocalWagesReported, 
                SUM(w2c.AmtLocalTax1Reported) + SUM(w2c.AmtLocalTax2Reported) as SumLocalTaxReported,  
                SUM(w2c.WagesCorrect) as SumWagesCorrect, 
                SUM(w2c.FederalTaxCorrect) as SumFedTaxTWHCorrect, 
                SUM(w2c.SSWagesCorrect) as SumSSWagesCorrect, 
                SUM(w2c.SStaxCorrect) as SumSSTWHCorrect, 
                SUM(w2c.MedicareWagesCorrect) as SumMedicareWagesTipsCorrect, 
                SUM(w2c.MedicareTaxCorrect) as SumMedicareTWHCorrect, 
                SUM(w2c.SSTipsCorrect) as SumSSTipsCorrect, 
                SUM(w2c.AllocatedTipsCorrect) as SumAllocatedTipsCorrect, 
                SUM(w2c.DependentCareCorrect) as SumDependentCareBenefitsCorrect, 
                SUM(w2c.NonqualifiedPlansCorrect) as SumNonqualifiedPlansCorrect, 
                SUM(w2c.AmtStateTax1Correct) + SUM(w2c.AmtStateTax2Correct) as SumStateTaxCorrect, 
                SUM(w2c.AmtStateWages1Correct) + SUM(w2c.AmtStateWages2Correct) as SumStateWagesCorrect, 
                SUM(w2c.AmtLocalWages1Correct) + SUM(w2c.AmtLocalWages2Correct) as SumLocalWagesCorrect, 
                SUM(w2c.AmtLocalTax1Correct) + SUM(w2c.AmtLocalTax2Correct) as SumLocalTaxCorrect, " & employeeCount & " as w2cNum  
                from vwFilers f inner join Recipient r on f.Id = r.FilerId 
                inner join viewFormW2CPerRecipientPerFiler w2c on r.Id = w2c.PERSID 
                where f.Id = " & filerId & " and w2c.YearCorrected= '" & Replace(yearCorrected, "'", "''") & "' and w2c.IsPrinted = 1 "

    ' A statement counts when either of its two state slots pairs the corrected code with the
    ' reported code in that same slot. A slot that matches only one of the two codes does not
    ' count.
    If statecodeCorrected.Length > 0 Then
      ' statecode is compared exactly as given. An empty reported code therefore matches only
      ' slots whose reported state is an empty string.
      SqlText = SqlText + " And ((w2c.StateCode1Correct = '" + Replace(statecodeCorrected, "'", "''") + "' and w2c.StateCode1Reported = '" + Replace(statecode, "'", "''") + "') or (w2c.StateCode2Correct = '" + Replace(statecodeCorrected, "'", "''") + "' and w2c.StateCode2Reported = '" + Replace(statecode, "'", "''") + "'))"
    End If

    ' The coded-amount subquery works on two levels. The inner level groups by recipient. For
    ' each of the four slots A to D, MAX over a CASE gives that slot's amount when the slot
    ' holds the code and 0 otherwise, and the four slot results are added.
    SqlText = SqlText + " group by f.Id, f.TaxId, f.name1, f.name2, f.address1, f.address2, f.city, f.CountryCode, f.state, 
                f.zip, f.Type, f.Kind, f.Phone, f.contactname, f.CompContactEmail, f.EmployerFaxNum ) sw2c 
                inner join (select f.Id, SUM(c.ReportedD) + SUM(c.ReportedE) + SUM(c.ReportedF) + SUM(c.ReportedG) + 
                SUM(c.ReportedH) + SUM(c.ReportedS) + SUM(c.ReportedY) + SUM(c.ReportedAA) + SUM(c.ReportedBB) + 
                SUM(c.ReportedEE) as SumCodeAmtReported, 
                SUM(c.CorrectD) + SUM(c.CorrectE) + SUM(c.CorrectF) + SUM(c.CorrectG) + 
                SUM(c.CorrectH) + SUM(c.CorrectS) + SUM(c.CorrectY) + SUM(c.CorrectAA) + 
                SUM(c.CorrectBB) + SUM(c.CorrectEE) as SumCodeAmtCorrect, 
                SUM(c.ReportedHasD) + SUM(c.ReportedHasE) + 
                SUM(c.ReportedHasF) + SUM(c.ReportedHasG) + SUM(c.ReportedHasH) + SUM(c.ReportedHasS) + 
                SUM(c.ReportedHasY) + SUM(c.ReportedHasAA) + SUM(c.ReportedHasBB) + SUM(c.ReportedHasEE) as HasCodeReported, 
                SUM(c.CorrectHasD) + SUM(c.CorrectHasE) + SUM(c.CorrectHasF) + SUM(c.CorrectHasG) + 
                SUM(c.CorrectHasH) + SUM(c.CorrectHasS) + SUM(c.CorrectHasY) + SUM(c.CorrectHasAA) + 
                SUM(c.CorrectHasBB) + SUM(c.CorrectHasEE) as HasCodeCorrect 
                from Filer f inner join (select f.Id as fId, w2c.PERSID,
                MAX(case w2c.ReportedCodeA when 'D' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'D' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'D' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'D' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedD',
                MAX(case w2c.ReportedCodeA when 'E' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'E' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'E' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'E' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedE',
                MAX(case w2c.ReportedCodeA when 'F' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'F' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'F' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'F' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedF',
                MAX(case w2c.ReportedCodeA when 'G' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'G' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'G' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'G' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedG',
                MAX(case w2c.ReportedCodeA when 'H' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'H' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'H' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'H' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedH',
                MAX(case w2c.ReportedCodeA when 'S' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'S' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'S' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'S' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedS',
                MAX(case w2c.ReportedCodeA when 'Y' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'Y' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'Y' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'Y' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedY',
                MAX(case w2c.ReportedCodeA when 'AA' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'AA' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'AA' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'AA' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedAA',
                MAX(case w2c.ReportedCodeA when 'BB' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'BB' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'BB' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'BB' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedBB',
                MAX(case w2c.ReportedCodeA when 'EE' then Printf(" & DecimalString & ", w2c.ReportedAmtA) else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'EE' then Printf(" & DecimalString & ", w2c.ReportedAmtB) else 0 end) +
                MAX(case w2c.ReportedCodeC when 'EE' then Printf(" & DecimalString & ", w2c.ReportedAmtC) else 0 end) +
                MAX(case w2c.ReportedCodeD when 'EE' then Printf(" & DecimalString & ", w2c.ReportedAmtD) else 0 end) as 'ReportedEE',
                MAX(case w2c.ReportedCodeA when 'D' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'D' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'D' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'D' then 1 else 0 end) as 'ReportedHasD',
                MAX(case w2c.ReportedCodeA when 'E' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'E' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'E' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'E' then 1 else 0 end) as 'ReportedHasE',
                MAX(case w2c.ReportedCodeA when 'F' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'F' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'F' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'F' then 1 else 0 end) as 'ReportedHasF',
                MAX(case w2c.ReportedCodeA when 'G' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'G' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'G' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'G' then 1 else 0 end) as 'ReportedHasG',
                MAX(case w2c.ReportedCodeA when 'H' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'H' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'H' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'H' then 1 else 0 end) as 'ReportedHasH',
                MAX(case w2c.ReportedCodeA when 'S' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'S' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'S' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'S' then 1 else 0 end) as 'ReportedHasS',
                MAX(case w2c.ReportedCodeA when 'Y' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'Y' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'Y' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'Y' then 1 else 0 end) as 'ReportedHasY',
                MAX(case w2c.ReportedCodeA when 'AA' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'AA' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'AA' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'AA' then 1 else 0 end) as 'ReportedHasAA',
                MAX(case w2c.ReportedCodeA when 'BB' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'BB' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'BB' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'BB' then 1 else 0 end) as 'ReportedHasBB',
                MAX(case w2c.ReportedCodeA when 'EE' then 1 else 0 end) + 
                MAX(case w2c.ReportedCodeB when 'EE' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeC when 'EE' then 1 else 0 end) +
                MAX(case w2c.ReportedCodeD when 'EE' then 1 else 0 end) as 'ReportedHasEE',

                MAX(case w2c.CorrectCodeA when 'D' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'D' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'D' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'D' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectD',
                MAX(case w2c.CorrectCodeA when 'E' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'E' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'E' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'E' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectE',
                MAX(case w2c.CorrectCodeA when 'F' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'F' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'F' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'F' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectF',
                MAX(case w2c.CorrectCodeA when 'G' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'G' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'G' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'G' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectG',
                MAX(case w2c.CorrectCodeA when 'H' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'H' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'H' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'H' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectH',
                MAX(case w2c.CorrectCodeA when 'S' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'S' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'S' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'S' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectS',
                MAX(case w2c.CorrectCodeA when 'Y' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'Y' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'Y' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'Y' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectY',
                MAX(case w2c.CorrectCodeA when 'AA' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'AA' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'AA' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'AA' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectAA',
                MAX(case w2c.CorrectCodeA when 'BB' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'BB' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'BB' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'BB' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectBB',
                MAX(case w2c.CorrectCodeA when 'EE' then Printf(" & DecimalString & ", w2c.CorrectAmtA) else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'EE' then Printf(" & DecimalString & ", w2c.CorrectAmtB) else 0 end) +
                MAX(case w2c.CorrectCodeC when 'EE' then Printf(" & DecimalString & ", w2c.CorrectAmtC) else 0 end) +
                MAX(case w2c.CorrectCodeD when 'EE' then Printf(" & DecimalString & ", w2c.CorrectAmtD) else 0 end) as 'CorrectEE',
                MAX(case w2c.CorrectCodeA when 'D' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'D' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'D' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'D' then 1 else 0 end) as 'CorrectHasD',
                MAX(case w2c.CorrectCodeA when 'E' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'E' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'E' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'E' then 1 else 0 end) as 'CorrectHasE',
                MAX(case w2c.CorrectCodeA when 'F' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'F' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'F' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'F' then 1 else 0 end) as 'CorrectHasF',
                MAX(case w2c.CorrectCodeA when 'G' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'G' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'G' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'G' then 1 else 0 end) as 'CorrectHasG',
                MAX(case w2c.CorrectCodeA when 'H' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'H' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'H' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'H' then 1 else 0 end) as 'CorrectHasH',
                MAX(case w2c.CorrectCodeA when 'S' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'S' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'S' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'S' then 1 else 0 end) as 'CorrectHasS',
                MAX(case w2c.CorrectCodeA when 'Y' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'Y' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'Y' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'Y' then 1 else 0 end) as 'CorrectHasY',
                MAX(case w2c.CorrectCodeA when 'AA' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'AA' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'AA' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'AA' then 1 else 0 end) as 'CorrectHasAA',
                MAX(case w2c.CorrectCodeA when 'BB' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'BB' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'BB' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'BB' then 1 else 0 end) as 'CorrectHasBB',
                MAX(case w2c.CorrectCodeA when 'EE' then 1 else 0 end) + 
                MAX(case w2c.CorrectCodeB when 'EE' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeC when 'EE' then 1 else 0 end) +
                MAX(case w2c.CorrectCodeD when 'EE' then 1 else 0 end) as 'CorrectHasEE' 
                from vwFilers f inner join Recipient r on f.Id = r.FilerId 
                inner join viewFormW2CPerRecipientPerFiler w2c on r.Id = w2c.PERSID 
                where f.Id = " & filerId & " and w2c.YearCorrected = '" & Replace(yearCorrected, "'", "''") & "' and w2c.IsPrinted = 1 "

    ' This repeats the printed and state filters of the money subquery, so both subqueries read
    ' the same statements.
    If statecodeCorrected.Length > 0 Then
      ' The two filters must stay identical. If they differ, sw2ccodes totals box 12 codes over a
      ' different set of statements than sw2c uses for the money totals. Both subqueries end up
      ' joined on filer Id, so when no printed statement for the year passes this state filter,
      ' sw2c has no row and the whole query returns no rows at all, not a row of zeros. For
      ' example, a corrected code of NY with reported code NJ matches only statements that hold NY
      ' and NJ together in slot 1, or together in slot 2.
      SqlText = SqlText + " And ((w2c.StateCode1Correct = '" + Replace(statecodeCorrected, "'", "''") + "' and w2c.StateCode1Reported = '" + Replace(statecode, "'", "''") + "') or (w2c.StateCode2Correct = '" + Replace(statecodeCorrected, "'", "''") + "' and w2c.StateCode2Reported = '" + Replace(statecode, "'", "''") + "')) "
    End If

    ' Grouping by f.Id and PERSID gives one row per recipient, so each MAX only compares rows
    ' belonging to the same recipient before the outer group by f.Id adds the recipients
    ' together.
    SqlText = SqlText + " group by f.Id, w2c.PERSID) c on f.Id = c.fId group by f.Id) sw2ccodes 
                on sw2c.Id = sw2ccodes.Id left join IrsFormDataW3C w3c on sw2c.Id = w3c.FilerId and w3c.YearCorrected = '" & Replace(yearCorrected, "'", "''") & "';"

    ' The returned text is a single SELECT ending in a semicolon, and the caller executes it. sw2c
    ' and sw2ccodes are each restricted to the one filerId and grouped by filer Id, so each gives
    ' at most one row. The left join to IrsFormDataW3C keeps the totals row when no W3C row exists
    ' for that filer and year, and the w3c columns then come back NULL. If several W3C rows match,
    ' the totals row appears once for each of them. w2cNum is employeeCount as passed in; the
    ' query does not count statements itself.
    Return SqlText

  End Function

#End Region

End Class
