' Stand-in for Crystal Reports' report engine (CrystalDecisions.CrystalReports.Engine), which no
' registry serves. It keeps a report's data and parameter values so that CrystalReportViewer can
' show them plainly; it lays out and renders nothing.
Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private ReadOnly mParameterNames As New List(Of String)
        Private mParameterValues As Object() = {}

        ''' <summary>The rows the report prints.</summary>
        Public ReadOnly Property DataSource As DataTable

        ''' <summary>The parameters in their declared order; a report class declares them.</summary>
        Public ReadOnly Property ParameterNames As IList(Of String)
            Get
                Return mParameterNames.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property ParameterValues As Object()
            Get
                Return mParameterValues
            End Get
        End Property

        Protected Sub DeclareParameter(ByVal name As String)
            mParameterNames.Add(name)
            ReDim Preserve mParameterValues(mParameterNames.Count - 1)
        End Sub

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            _DataSource = dataTable
        End Sub

        ' A position the report does not declare throws IndexOutOfRangeException.
        Public Sub SetParameterValue(ByVal index As Integer, ByVal value As Object)
            mParameterValues(index) = value
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class

End Namespace
