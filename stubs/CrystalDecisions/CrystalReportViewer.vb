' Stand-in for Crystal Reports' viewer control (CrystalDecisions.Windows.Forms), which no registry
' serves. It shows a report plainly: its parameter values above its data rows in a grid.
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private mReportSource As Object
        Friend ReadOnly ParameterList As New ListBox With {.Dock = DockStyle.Top, .Height = 80}
        Friend ReadOnly RowGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New()
            Controls.Add(RowGrid)
            Controls.Add(ParameterList)
        End Sub

        Public Property ReportSource As Object
            Get
                Return mReportSource
            End Get
            Set(ByVal value As Object)
                mReportSource = value
                ParameterList.Items.Clear()
                Dim report As ReportDocument = TryCast(value, ReportDocument)
                ' A value that is not a ReportDocument, such as a report file path, which
                ' Crystal's own viewer would load, just empties the grid here.
                If report Is Nothing Then
                    RowGrid.DataSource = Nothing
                    Exit Property
                End If
                For i As Integer = 0 To report.ParameterNames.Count - 1
                    ParameterList.Items.Add(report.ParameterNames(i) & ": " & Convert.ToString(report.ParameterValues(i)))
                Next
                RowGrid.DataSource = report.DataSource
            End Set
        End Property
    End Class

End Namespace
