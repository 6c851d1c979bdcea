' Keeps a per-name table of MasaLoaction entries in one shared instance and stores it as JSON in
' yerlesim.txt beside the application. Callers rebuild the table with Yeni then Add, write it with
' Serialize and load it with Deserialize. GetLocation falls back to a default entry.
Imports System.IO
Imports Newtonsoft.Json
Imports Extensions
Public Class Yerlesim

    Private ReadOnly _dosya As String

    Private _locations As Dictionary(Of String, MasaLoaction)

    Private Shared _instance As Yerlesim

    Private Shared ReadOnly [Lock] As New Object()

    Public Shared ReadOnly Property GetInstance() As Yerlesim
        Get
            ' The lock is taken on every read, so two threads cannot each create an instance.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New Yerlesim()
                End If
            End SyncLock

            Return _instance
        End Get
    End Property

    Private Sub New()
        _dosya = Path.Combine(Application.StartupPath, "yerlesim.txt")
    End Sub

    Public Function GetLocation(name As String) As MasaLoaction
        If Not IsNothing(_locations) AndAlso _locations.ContainsKey(name) Then
            Return _locations(name)
        End If

        ' An unknown name, or no loaded table, gives a fresh entry with default fields rather than
        ' Nothing.
        Return New MasaLoaction()
    End Function

    Public Sub Yeni()
        _locations = New Dictionary(Of String, MasaLoaction)()
    End Sub


    Public Sub Add(m As MasaLoaction, name As String)
        ' Yeni must have run first. A repeated name throws, as Dictionary.Add does.
        _locations.Add(name, m)
    End Sub

    Public Sub Serialize()
        ' An empty table writes nothing, so any existing file is kept.
        If _locations.Count > 0 Then
            If File.Exists(_dosya) Then
                ' The old file is deleted first because CreateNew fails when the file already
                ' exists.
                File.Delete(_dosya)
            End If

            Using fs As FileStream = New FileStream(_dosya, FileMode.CreateNew, FileAccess.Write)
                Using sw As StreamWriter = New StreamWriter(fs)
                    sw.Write(JsonConvert.SerializeObject(_locations))
                End Using
            End Using
        End If
    End Sub

    Public Sub Deserialize()
        If File.Exists(_dosya) Then

            ' The file is loaded only when nothing is held, so entries added since Yeni are not
            ' overwritten.
            If IsNothing(_locations) OrElse _locations.Count = 0 Then
                Dim strData As String

                Dim fs As New FileStream(_dosya, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                ' Disposing the reader also closes the file stream.
                Using sr As StreamReader = New StreamReader(fs)
                    strData = sr.ReadToEnd()
                End Using

                If strData.ExNotEmpty() Then
                    _locations = JsonConvert.DeserializeObject(Of Dictionary(Of String, MasaLoaction))(strData)
                End If
            End If

        End If

    End Sub

    Public Sub SerializeDeserialize()
        Serialize()

        If File.Exists(_dosya) Then

            Dim strData As String

            Dim fs As New FileStream(_dosya, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using sr As StreamReader = New StreamReader(fs)
                strData = sr.ReadToEnd()
            End Using

            If strData.ExNotEmpty() Then
                ' The table is replaced by the copy just read back from disk, and then
                ' Masalar.GetInstance.ListeyiDoldur is called.
                _locations = JsonConvert.DeserializeObject(Of Dictionary(Of String, MasaLoaction))(strData)
                Masalar.GetInstance.ListeyiDoldur()
            End If

        End If
    End Sub

End Class

Public Class MasaLoaction
    ''' <summary>
    ''' These defaults (0, 0, 225, 85) are what GetLocation returns for an unknown name.
    ''' </summary>
    Public X As Int32 = 0
    Public Y As Int32 = 0
    Public W As Int32 = 225
    Public H As Int32 = 85
End Class
