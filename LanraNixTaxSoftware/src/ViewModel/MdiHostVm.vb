Imports System.Net.Http

Namespace ViewModel
    ''' <summary>
    ''' The main window's state: whether e-filing is open, the internet check and the preparer.
    ''' The e-file season of the program's tax year runs from November 1 of that year to
    ''' October 31 of the next.
    ''' </summary>
    Public Class MdiHostVm
        ''' <summary>Set once a program update has been downloaded.</summary>
        Public Shared Property BUpdate As Boolean = False

        ''' <summary>The preparer row(s), loaded by GetData.</summary>
        Public Property DtPreparer As DataTable

        Private Shared ReadOnly Property SeasonStart As Date
            Get
                Return New Date(BaseVm.SoftwareTaxYear, 11, 1)
            End Get
        End Property

        Private Shared ReadOnly Property SeasonEnd As Date
            Get
                Return New Date(BaseVm.SoftwareTaxYear + 1, 10, 31)
            End Get
        End Property

        Public ReadOnly Property IsEfileAvailable As Boolean
            Get
                Return Date.Today >= SeasonStart AndAlso Date.Today <= SeasonEnd
            End Get
        End Property

        Public ReadOnly Property EfileAvailable As String
            Get
                Return NotAvailable("E-filing")
            End Get
        End Property

        Public ReadOnly Property IsAcaEfileAvailable As Boolean
            Get
                Return IsEfileAvailable
            End Get
        End Property

        Public ReadOnly Property EfileAcaAvailable As String
            Get
                Return NotAvailable("ACA e-filing")
            End Get
        End Property

        Private Shared Function NotAvailable(what As String) As String
            If Date.Today < SeasonStart Then
                Return what & " for " & BaseVm.SoftwareTaxYear & " tax forms is not available yet. It begins " & SeasonStart.ToString("MMMM d, yyyy", Globalization.CultureInfo.InvariantCulture) & "."
            End If
            Return what & " for " & BaseVm.SoftwareTaxYear & " tax forms is no longer available. It ended " & SeasonEnd.ToString("MMMM d, yyyy", Globalization.CultureInfo.InvariantCulture) & "."
        End Function

        ''' <summary>The EfileCheckInternetConnection setting.</summary>
        Public ReadOnly Property CheckInternetConnection As Boolean
            Get
                Return CBool(ConfigurationManager.AppSettings("EfileCheckInternetConnection"))
            End Get
        End Property

        ''' <summary>Whether the InternetCheckUrl setting answers.</summary>
        Public Function IsInternetConnected() As Boolean
            Try
                Using client As New HttpClient With {.Timeout = TimeSpan.FromSeconds(10)}
                    Return client.GetAsync(ConfigurationManager.AppSettings("InternetCheckUrl")).Result.IsSuccessStatusCode
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub GetData()
            DtPreparer = DbUtils.ExecuteSqLiteDataset(Base.DataConnString, QueryBuilder.GetPreparer).Tables(0)
        End Sub

        ''' <summary>True in the season's last 30 days.</summary>
        Public Function IsEfileSeasonEnding() As Boolean
            Return IsEfileAvailable AndAlso (SeasonEnd - Date.Today).TotalDays < 30
        End Function

        ''' <summary>Tells the user how long the season still runs.</summary>
        Public Sub EfileSeasonDuration()
            MsgBox("E-filing for " & BaseVm.SoftwareTaxYear & " tax forms ends " & SeasonEnd.ToString("MMMM d, yyyy", Globalization.CultureInfo.InvariantCulture) &
                   ", in " & (SeasonEnd - Date.Today).TotalDays + 1 & " day(s).", MsgBoxStyle.Information, "E-File")
        End Sub

        Public Function EfileSeasonMessage() As String
            Return "E-Filing for " & BaseVm.SoftwareTaxYear & " tax forms begins " & SeasonStart.ToString("MMMM d, yyyy", Globalization.CultureInfo.InvariantCulture) &
                " and ends " & SeasonEnd.ToString("MMMM d, yyyy", Globalization.CultureInfo.InvariantCulture) & ".  You cannot e-file " & BaseVm.SoftwareTaxYear &
                " tax forms after this date."
        End Function
    End Class
End Namespace
