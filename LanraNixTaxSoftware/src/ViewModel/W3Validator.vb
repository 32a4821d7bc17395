Imports System.Text.RegularExpressions

Namespace ViewModel
    ''' <summary>The W-3's own rules: field name to message, empty when the W-3 may be saved.</summary>
    Public Class W3Validator
        Public Function Valid(vm As IrsFormW3Vm) As Dictionary(Of String, String)
            Dim errors As New Dictionary(Of String, String)
            If String.IsNullOrEmpty(vm.KindOfPayer) AndAlso Not vm.IsThirdPartySickPay Then errors("KindOfPayer") = "Check one kind of payer."
            If String.IsNullOrEmpty(vm.KindOfEmployer) Then errors("KindOfEmployer") = "Check one kind of employer."
            If Not String.IsNullOrEmpty(vm.OtherEin) AndAlso Not Regex.IsMatch(vm.OtherEin, "^\d{2}-\d{7}$") Then
                errors("OtherEin") = "Other EIN must read 12-3456789."
            End If
            If Not String.IsNullOrEmpty(vm.Email) AndAlso Not Regex.IsMatch(vm.Email, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
                errors("Email") = "The e-mail address is not valid."
            End If
            For Each phone In {("PhoneNum", vm.PhoneNum, "telephone"), ("FaxNum", vm.FaxNum, "fax")}
                If Not String.IsNullOrEmpty(phone.Item2) AndAlso Not Regex.IsMatch(phone.Item2, "^\(\d{3}\) \d{3}-\d{4}$") Then
                    errors(phone.Item1) = "The " & phone.Item3 & " number must read (555) 123-4567."
                End If
            Next
            Dim amounts = {("Wages", vm.Wages), ("FedTax", vm.FedTax), ("SsWages", vm.SsWages), ("SsTax", vm.SsTax),
                           ("MedicareWagesTips", vm.MedicareWagesTips), ("MedicareTax", vm.MedicareTax), ("SsTips", vm.SsTips),
                           ("AllocatedTips", vm.AllocatedTips), ("DependentCareBenefits", vm.DependentCareBenefits),
                           ("NonqualifiedPlans", vm.NonqualifiedPlans), ("DeferredCompensation", vm.DeferredCompensation),
                           ("IncomeBySickPay", vm.IncomeBySickPay), ("StateWages", vm.StateWages), ("StateIncome", vm.StateIncome),
                           ("LocalWages", vm.LocalWages), ("LocalIncome", vm.LocalIncome)}
            For Each amount In amounts
                If Not String.IsNullOrEmpty(amount.Item2) AndAlso Not Decimal.TryParse(amount.Item2, Globalization.NumberStyles.Number,
                                                                                        Globalization.CultureInfo.InvariantCulture, Nothing) Then
                    errors(amount.Item1) = "Enter an amount."
                End If
            Next
            Return errors
        End Function
    End Class
End Namespace
