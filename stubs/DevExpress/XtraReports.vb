' Stand-in for DevExpress's reports; not DevExpress and not a report renderer. It holds what a
' report's designer part sets, and its preview shows the report as plain text: the page header,
' one block of text per row of the report's data source (each label's expression evaluated the
' plain way it reads), the report footer and the page footer.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports DevExpress.DataAccess.Sql

Namespace DevExpress.XtraReports.UI
    Public Class XtraReport
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property Bands As New List(Of Band)
        Public ReadOnly Property ComponentStorage As New List(Of IComponent)
        Public Property DisplayName As String
        Public Property Font As Font
        Public Property Margins As Printing.Margins
        Public Property Version As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Shows the report's text in a window of its own.</summary>
        Public Sub ShowPreview()
            Dim preview As New Form With {.Text = DisplayName, .Size = New Size(760, 600), .Name = "Preview"}
            preview.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical,
                                                   .Dock = DockStyle.Fill, .Text = CreateDocumentText()})
            preview.Show()
        End Sub

        Private Function CreateDocumentText() As String
            Dim rows = ComponentStorage.OfType(Of SqlDataSource)().Single().Fill()
            Dim text As New StringBuilder
            For Each band In Bands.OfType(Of PageHeaderBand)()
                Write(band, Nothing, rows, text)
            Next
            For Each row As DataRow In rows.Rows
                text.AppendLine()
                For Each band In Bands.OfType(Of DetailBand)()
                    Write(band, row, rows, text)
                Next
            Next
            text.AppendLine()
            For Each band In Bands.OfType(Of ReportFooterBand)().Cast(Of Band)().Concat(Bands.OfType(Of PageFooterBand)())
                Write(band, Nothing, rows, text)
            Next
            Return text.ToString()
        End Function

        Private Shared Sub Write(control As XRControl, row As DataRow, rows As DataTable, text As StringBuilder)
            Dim binding = control.ExpressionBindings.FirstOrDefault(Function(b) b.PropertyName = "Text")
            If TypeOf control Is XRPageInfo Then
                text.AppendLine(String.Format(control.TextFormatString, 1, 1))
            ElseIf binding IsNot Nothing Then
                Dim value = Evaluate(binding.Expression, row, rows)
                text.AppendLine(If(String.IsNullOrEmpty(control.TextFormatString), CStr(value), String.Format(control.TextFormatString, value)))
            ElseIf TypeOf control Is XRLabel Then
                text.AppendLine(control.Text)
            End If
            For Each child In control.Children.OrderBy(Function(c) c.LocationFloat.Y).ThenBy(Function(c) c.LocationFloat.X)
                Write(child, row, rows, text)
            Next
        End Sub

        ''' <summary>
        ''' Terms joined by +: [column] is the row's value, 'text' is text, sumCount([column]) counts
        ''' the rows that have that column, Today() is today's date.
        ''' </summary>
        Private Shared Function Evaluate(expression As String, row As DataRow, rows As DataTable) As Object
            Dim terms = Text.RegularExpressions.Regex.Matches(expression, "'(?:[^']|'')*'|[^+]+").Cast(Of Text.RegularExpressions.Match).
                Select(Function(m) m.Value.Trim()).Where(Function(t) t.Length > 0).ToList()
            Dim values = terms.Select(
                Function(term) As Object
                    If term.StartsWith("'") Then Return term.Substring(1, term.Length - 2).Replace("''", "'")
                    If term = "Today()" Then Return Date.Today
                    If term.StartsWith("sumCount(") Then
                        Dim column = term.Substring(10, term.Length - 12)
                        Return rows.Rows.Cast(Of DataRow).Count(Function(r) Not IsDBNull(r(column)))
                    End If
                    Return If(row Is Nothing, "", row(term.Trim("["c, "]"c)).ToString())
                End Function).ToList()
            Return If(values.Count = 1, values(0), String.Concat(values))
        End Function
    End Class

    Public Class XRControl
        Public Property Name As String
        Public Property Text As String
        Public Property LocationFloat As Utils.PointFloat
        Public Property SizeF As SizeF
        Public Property HeightF As Single
        Public Property Font As Font
        Public Property ForeColor As Color
        Public Property BorderColor As Color
        Public Property BorderDashStyle As XtraPrinting.BorderDashStyle
        Public Property Borders As XtraPrinting.BorderSide
        Public Property BorderWidth As Single
        Public Property Padding As XtraPrinting.PaddingInfo
        Public Property TextAlignment As XtraPrinting.TextAlignment
        Public Property TextFormatString As String
        Public Property KeepTogether As Boolean
        Public Property CanShrink As Boolean
        Public Property Multiline As Boolean
        Public Property Summary As XRSummary
        Public ReadOnly Property StylePriority As New StylePriority
        Public ReadOnly Property Controls As New List(Of XRControl)
        Public ReadOnly Property ExpressionBindings As New List(Of ExpressionBinding)

        Public Overridable ReadOnly Property Children As IEnumerable(Of XRControl)
            Get
                Return Controls
            End Get
        End Property
    End Class

    Public Class StylePriority
        Public Property UseFont As Boolean = True
        Public Property UseTextAlignment As Boolean = True
    End Class

    Public Class ExpressionBinding
        Public ReadOnly Property EventName As String
        Public ReadOnly Property PropertyName As String
        Public ReadOnly Property Expression As String

        Public Sub New(eventName As String, propertyName As String, expression As String)
            Me.EventName = eventName
            Me.PropertyName = propertyName
            Me.Expression = expression
        End Sub
    End Class

    Public Enum SummaryRunning
        None
        Report
    End Enum

    Public Class XRSummary
        Public Property Running As SummaryRunning
    End Class

    Public Class XRLabel
        Inherits XRControl
    End Class

    Public Class XRPageInfo
        Inherits XRControl
    End Class

    Public Class XRPanel
        Inherits XRControl
    End Class

    Public Class XRShape
        Inherits XRControl

        Public Property Angle As Integer
        Public Property LineWidth As Integer
        Public Property Shape As XtraPrinting.Shape.ShapeLine
    End Class

    Public Class XRTable
        Inherits XRControl
        Implements ISupportInitialize

        Public ReadOnly Property Rows As New List(Of XRTableRow)

        Public Overrides ReadOnly Property Children As IEnumerable(Of XRControl)
            Get
                Return Rows
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XRTableRow
        Inherits XRControl

        Public Property Weight As Double
        Public ReadOnly Property Cells As New List(Of XRTableCell)

        Public Overrides ReadOnly Property Children As IEnumerable(Of XRControl)
            Get
                Return Cells
            End Get
        End Property
    End Class

    Public Class XRTableCell
        Inherits XRControl

        Public Property Weight As Double
    End Class

    Public Class Band
        Inherits XRControl
    End Class

    Public Class TopMarginBand
        Inherits Band
    End Class

    Public Class BottomMarginBand
        Inherits Band
    End Class

    Public Class PageHeaderBand
        Inherits Band
    End Class

    Public Class PageFooterBand
        Inherits Band
    End Class

    Public Class ReportFooterBand
        Inherits Band
    End Class

    Public Class DetailBand
        Inherits Band

        Public Property KeepTogetherWithDetailReports As Boolean
        Public ReadOnly Property MultiColumn As New MultiColumn
    End Class

    Public Class MultiColumn
        Public Property ColumnSpacing As Single
    End Class
End Namespace
