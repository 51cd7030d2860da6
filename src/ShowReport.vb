''' <summary>The report window: CrystalReportViewer1 shows the report it is given.</summary>
Public Class ShowReport
    Inherits Form

    Friend WithEvents CrystalReportViewer1 As New CrystalDecisions.Windows.Forms.CrystalReportViewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Report"
        Size = New Size(900, 600)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(CrystalReportViewer1)
    End Sub
End Class
