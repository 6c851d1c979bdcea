' Store entry pairing name, password and id with its YemekSepet instance.
Imports System.ServiceModel
Imports DevExpress.XtraGrid

Public Class YsDukkan
    Public Name As String = String.Empty
    Public Password As String = String.Empty
    Public Id As Long
    Public Instance As YemekSepet
End Class
