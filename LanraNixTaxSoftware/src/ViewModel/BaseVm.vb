Namespace ViewModel
    ''' <summary>
    ''' What every screen shows of the program itself.
    ''' </summary>
    Public Class BaseVm
        ''' <summary>The year of the forms this program handles.</summary>
        Public Shared ReadOnly Property SoftwareTaxYear As Integer = 2025

        ''' <summary>The Setting table's SoftwareTitle ('LSL', 'TR' or 'ACA').</summary>
        Public Shared ReadOnly Property SoftwareTitle As String
            Get
                Return DbUtils.ExecuteSqLiteDataset(Base.DataConnString, "SELECT SoftwareTitle FROM Setting ORDER BY Id LIMIT 1;").Tables(0).Rows(0)(0).ToString()
            End Get
        End Property
    End Class
End Namespace
