Imports System.Windows.Forms.DataVisualization.Charting
''' <summary>
''' Chart settings and source table held as plain fields; nothing here applies them to Cart.
''' </summary>
Public Class CartClass
    Public Cart As Chart
    Public Titles As String
    Public SeriesName As String
    Public XValueMember As String
    Public YValueMembers As String
    Public AxisLabel As String
    Public Dt As DataTable

End Class
