' Holds a chart control with its title, series name, X and Y member names, axis label and data
' table, with no logic of its own.
Imports Hugin.Common
Imports System.Management
Imports System.ServiceModel
Public Class CartClass
    Public Cart As Windows.Forms.DataVisualization.Charting.Chart
    Public Titles As String
    Public SeriesName As String
    Public XValueMember As String
    Public YValueMembers As String
    Public AxisLabel As String
    Public Dt As DataTable

    Sub New()

    End Sub

End Class
