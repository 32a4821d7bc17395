Namespace ViewModel
    ''' <summary>
    ''' The W-3 transmittal of one payer: the totals of its finished, non-void W-2s under a filing
    ''' method (and a state), with the boxes the W-2s don't give from the payer's saved TempW3 row.
    ''' </summary>
    Public Class IrsFormW3Vm
        Inherits BaseIrsFormVm

        Private Const DeferredCodes As String = "('D', 'E', 'F', 'G', 'H', 'S', 'Y', 'AA', 'BB', 'EE')"

        Public Property CurrRecipientVm As RecipientVm
        Public Property Id As Integer
        Public Property StrFolder As String = "Instructions"
        Public Property Fw2Instruction As String = "W2W3Instructions.pdf"
        Public Property DtTaxStates As DataTable
        Public Property NotEfileFiling As Integer

        Public Property ControlNo As String
        Public Property IsThirdPartySickPay As Boolean
        Public Property KindOfPayer As String
        Public Property KindOfEmployer As String
        Public Property Establishment As String
        Public Property OtherEin As String
        Public Property ContactPerson As String
        Public Property PhoneNum As String
        Public Property FaxNum As String
        Public Property Email As String
        Public Property OfficeOnly As String
        Public Property Wages As String
        Public Property FedTax As String
        Public Property SsWages As String
        Public Property SsTax As String
        Public Property MedicareWagesTips As String
        Public Property MedicareTax As String
        Public Property SsTips As String
        Public Property AllocatedTips As String
        Public Property DependentCareBenefits As String
        Public Property NonqualifiedPlans As String
        Public Property DeferredCompensation As String
        Public Property IncomeBySickPay As String
        Public Property StateCode As String
        Public Property StateId As String
        Public Property StateWages As String
        Public Property StateIncome As String
        Public Property LocalWages As String
        Public Property LocalIncome As String
        Public Property TotalW2 As String

        Public Sub New(recipientVm As RecipientVm)
            CurrRecipientVm = recipientVm
        End Sub

        Private Shared Function Query(sql As String, values As Dictionary(Of String, Object)) As DataTable
            Return DbUtils.ExecuteSqLiteDataset(Base.DataConnString, sql, values).Tables(0)
        End Function

        ''' <summary>Loads the filer's BusinessEntity into DtFiler.</summary>
        Public Sub RetrievePayerData(filer As Integer)
            DtFiler = Query("SELECT be.TaxId, be.EntityName1, be.EntityName2, be.Fax, be.EMail AS Email, be.AddressStreetLine1,
                    be.AddressStreetLine2, be.AddressCity, be.AddressCountryCode, be.AddressStateOrProvince, be.AddressPostalCode,
                    be.CompContactName, be.CompContactEmail, be.Phone, be.CompKindOfPayer, be.CompKindOfEmployer
                FROM Filer f INNER JOIN BusinessEntity be ON be.Id = f.FilerEntityId WHERE f.Id = @FilerId;",
                New Dictionary(Of String, Object) From {{"@FilerId", filer}})
        End Sub

        ''' <summary>Loads and returns DtTax: one row of TempW3's columns for the filer.</summary>
        Public Function RetrieveTaxData(filer As Integer, notEfileFiling As Integer, stateCode As String, stateId As String) As DataTable
            Me.NotEfileFiling = notEfileFiling
            Dim deferred = String.Join(" + ", "ABCD".Select(Function(s) $"CASE WHEN w.Code{s} IN {DeferredCodes} THEN IFNULL(w.Amt{s}, 0) ELSE 0 END"))
            DtTax = Query($"SELECT @FilerId AS FilerId, t.ControlNo, IFNULL(t.IsSickPay, 0) AS IsSickPay, COUNT(w.Id) AS W2Num,
                    t.Establishment, t.OtherEIN, t.OfficeOnly, t.ThirdPartySickPay, t.AmtThirdPartyIncomeTax,
                    SUM(w.AmtWages) AS SumWages, SUM(w.AmtFedIncomeTWH) AS SumFedIncomeTWH, SUM(w.AmtSSWages) AS SumSSWages,
                    SUM(w.AmtSSTWH) AS SumSSTWH, SUM(w.AmtMedicareWagesTips) AS SumMedicareWagesTips,
                    SUM(w.AmtMedicareTWH) AS SumMedicareTWH, SUM(w.AmtSSTips) AS SumSSTips, SUM(w.AmtAllocatedTips) AS SumAllocatedTips,
                    SUM(w.AmtDependentCareBenefits) AS SumDependentCareBenefits, SUM(w.AmtNonqualifiedPlans) AS SumNonqualifiedPlans,
                    SUM({deferred}) AS SumDeferred
                FROM Recipient r INNER JOIN IrsFormDataW2 w ON w.RecipientId = r.Id
                    LEFT JOIN (SELECT * FROM TempW3 WHERE FilerId = @FilerId ORDER BY Id DESC LIMIT 1) t ON 1 = 1
                WHERE r.FilerId = @FilerId AND w.IsFinished = 1 AND w.IsVoid = 0 AND (@IsEfile IS NULL OR w.IsEFile = @IsEfile)
                    AND (@StateCode = '' OR w.StateCode1 = @StateCode OR w.StateCode2 = @StateCode);",
                New Dictionary(Of String, Object) From {{"@FilerId", filer}, {"@IsEfile", EfileOf(notEfileFiling)}, {"@StateCode", If(stateCode, "")}})
            Return DtTax
        End Function

        ''' <summary>Loads DtTaxStates: the state totals of both W-2 state slots, after an Id 0 row for all states.</summary>
        Public Sub RetrieveTaxStates(filer As Integer, notEfileFiling As Integer)
            Dim slot = Function(n As Integer) $"SELECT r.FilerId, w.IsEFile, w.IsFinished, w.IsVoid, w.StateCode{n} AS StateCode, w.StateId{n} AS StateId,
                    w.AmtStateIncome{n} AS StateTax, w.AmtStateWages{n} AS StateWages, w.AmtLocalWages{n} AS LocalWages, w.AmtLocalIncome{n} AS LocalTax
                FROM Recipient r INNER JOIN IrsFormDataW2 w ON w.RecipientId = r.Id"
            DtTaxStates = Query($"WITH slots AS ({slot(1)} UNION ALL {slot(2)}),
                mine AS (SELECT * FROM slots WHERE FilerId = @FilerId AND IsFinished = 1 AND IsVoid = 0 AND IFNULL(StateCode, '') <> ''
                    AND (@IsEfile IS NULL OR IsEFile = @IsEfile))
                SELECT 0 AS Id, 'All' AS StateCode, '' AS StateId, SUM(StateTax) AS StateTax, SUM(StateWages) AS StateWages,
                    SUM(LocalWages) AS LocalWages, SUM(LocalTax) AS LocalTax FROM mine
                UNION ALL
                SELECT ROW_NUMBER() OVER (ORDER BY StateCode), StateCode, MAX(StateId), SUM(StateTax), SUM(StateWages),
                    SUM(LocalWages), SUM(LocalTax) FROM mine GROUP BY StateCode;",
                New Dictionary(Of String, Object) From {{"@FilerId", filer}, {"@IsEfile", EfileOf(notEfileFiling)}})
        End Sub

        ''' <summary>
        ''' Stores the W-3 boxes as the filer's TempW3 row, and contact, phone, fax, email and the
        ''' kinds in the filer's BusinessEntity.
        ''' </summary>
        Public Sub UpdateTaxData()
            Dim values As New Dictionary(Of String, Object) From {
                {"@FilerId", Id}, {"@ControlNo", ControlNo}, {"@IsSickPay", IsThirdPartySickPay}, {"@W2Num", Amount(TotalW2)},
                {"@Establishment", Establishment}, {"@OtherEIN", OtherEin}, {"@OfficeOnly", OfficeOnly}, {"@Fax", FaxNum},
                {"@SumWages", Amount(Wages)}, {"@SumFedIncomeTWH", Amount(FedTax)}, {"@SumSSWages", Amount(SsWages)},
                {"@SumSSTWH", Amount(SsTax)}, {"@SumMedicareWagesTips", Amount(MedicareWagesTips)},
                {"@SumMedicareTWH", Amount(MedicareTax)}, {"@SumSSTips", Amount(SsTips)}, {"@SumAllocatedTips", Amount(AllocatedTips)},
                {"@SumDependentCareBenefits", Amount(DependentCareBenefits)}, {"@SumNonqualifiedPlans", Amount(NonqualifiedPlans)},
                {"@SumDeferred", Amount(DeferredCompensation)}, {"@AmtThirdPartyIncomeTax", Amount(IncomeBySickPay)},
                {"@StateCode", StateCode}, {"@StateId", StateId}, {"@SumStateWages", Amount(StateWages)}, {"@SumStateTax", Amount(StateIncome)},
                {"@SumLocalWages", Amount(LocalWages)}, {"@SumLocalTax", Amount(LocalIncome)}, {"@IsEfile", EfileOf(NotEfileFiling)},
                {"@ContactName", ContactPerson}, {"@Phone", PhoneNum}, {"@ContactEmail", Email},
                {"@KindOfPayer", KindOfPayer}, {"@KindOfEmployer", KindOfEmployer}}
            DbUtils.ExecuteSqLiteDataset(Base.DataConnString, "BEGIN TRANSACTION;
                DELETE FROM TempW3 WHERE FilerId = @FilerId;
                INSERT INTO TempW3 (FilerId, ControlNo, IsSickPay, W2Num, Establishment, OtherEIN, OfficeOnly, EmployerFaxNum,
                    SumWages, SumFedIncomeTWH, SumSSWages, SumSSTWH, SumMedicareWagesTips, SumMedicareTWH, SumSSTips,
                    SumAllocatedTips, SumDependentCareBenefits, SumNonqualifiedPlans, SumDeferred, AmtThirdPartyIncomeTax,
                    StateCode, StateId, SumStateWages, SumStateTax, SumLocalWages, SumLocalTax, IsEfile)
                VALUES (@FilerId, @ControlNo, @IsSickPay, @W2Num, @Establishment, @OtherEIN, @OfficeOnly, @Fax,
                    @SumWages, @SumFedIncomeTWH, @SumSSWages, @SumSSTWH, @SumMedicareWagesTips, @SumMedicareTWH, @SumSSTips,
                    @SumAllocatedTips, @SumDependentCareBenefits, @SumNonqualifiedPlans, @SumDeferred, @AmtThirdPartyIncomeTax,
                    @StateCode, @StateId, @SumStateWages, @SumStateTax, @SumLocalWages, @SumLocalTax, @IsEfile);
                UPDATE BusinessEntity SET CompContactName = @ContactName, Phone = @Phone, Fax = @Fax, CompContactEmail = @ContactEmail,
                    CompKindOfPayer = @KindOfPayer, CompKindOfEmployer = @KindOfEmployer
                WHERE Id = (SELECT FilerEntityId FROM Filer WHERE Id = @FilerId);
                COMMIT;", values)
        End Sub

        Private Shared Function Amount(text As String) As Object
            Dim value As Decimal
            Return If(Decimal.TryParse(text, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, value), CObj(value), DBNull.Value)
        End Function
    End Class
End Namespace
