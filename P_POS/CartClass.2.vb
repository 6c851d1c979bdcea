' Plain holder pairing a Chart control with its title, series, value member names, axis label and
' DataTable.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class CartClass
    Public Cart As Chart
    Public Titles As String
    Public SeriesName As String
    Public XValueMember As String
    Public YValueMembers As String
    Public AxisLabel As String
    Public Dt As DataTable
End Class
