Imports System.Text

Public Class IniFiles
    ''' <summary>
    ''' Full path of the INI file, fixed by a constructor; every read and write hands it to the
    ''' Win32 profile functions.
    ''' </summary>
    Private _strFilename As String

    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                    ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder,
                                                    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                      ByVal lpString As String, ByVal lpFileName As String) As Integer

    Private Declare Ansi Function GetPrivateProfileInt Lib "kernel32.dll" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                 ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' This is the same WritePrivateProfileStringA entry point declared with Integer parameters, so
    ''' zeros can be passed as null pointers. With section, key and value all null, the system
    ''' flushes its cached copy of the named file to disk.
    ''' </summary>
    Private Declare Ansi Function FlushPrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As Integer, ByVal lpKeyName As Integer,
                                                      ByVal lpString As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' An empty or whitespace name falls back to genel.ini beside the executable. Any other name is
    ''' joined to the startup folder with a backslash, so "pos.ini" becomes StartupPath\pos.ini.
    ''' </summary>
    Public Sub New(Optional ByVal fileName As String = "")

        If String.IsNullOrWhiteSpace(fileName) Then
            _strFilename = Application.StartupPath & "\genel.ini"
        Else
            _strFilename = Application.StartupPath & "\" & fileName
        End If

    End Sub

    ''' <summary>
    ''' Follows the same fallback rule as the other constructor, but relative to the given folder,
    ''' which is used exactly as passed.
    ''' </summary>
    Public Sub New(ByVal klasor As String, Optional ByVal fileName As String = "")
        If String.IsNullOrWhiteSpace(fileName) Then
            _strFilename = klasor & "\genel.ini"
        Else
            _strFilename = klasor & "\" & fileName
        End If
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return _strFilename
        End Get
    End Property

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim builder As StringBuilder = New StringBuilder(256)
        Dim i As Integer

        ' The buffer holds 256 characters, so longer values come back cut short. The return value
        ' is the count of characters copied without the terminating null. When the key is missing,
        ' the API copies the supplied default instead.
        i = GetPrivateProfileString(section, key, [default], builder, builder.Capacity, _strFilename)

        ' A count of 0 means an empty stored value, or a missing key with an empty default. Both
        ' cases return String.Empty.
        If i > 0 Then
            Return Left(builder.ToString(), i)
        Else
            Return String.Empty
        End If
    End Function

    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal [default] As Integer) As Integer
        ' The API returns the default when the section or key is absent.
        Return GetPrivateProfileInt(section, key, [default], _strFilename)
    End Function

    Public Function GetBoolean(ByVal section As String, ByVal key As String, ByVal [default] As Boolean) As Boolean
        ' The default is converted with Sabitler.CInt_, falling back to 0. Only a stored value of
        ' exactly 1 reads as True, so text such as "yes" reads False.
        Return GetPrivateProfileInt(section, key, Sabitler.CInt_([default], 0), _strFilename) = 1
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        WritePrivateProfileString(section, key, value, _strFilename)
        ' Flushing after each write makes the change reach the file at once, rather than staying
        ' in the system cache.
        Flush()
    End Sub

    Public Sub WriteInteger(ByVal section As String, ByVal key As String, ByVal value As Integer)
        ' The integer is stored as its decimal text, which GetInteger parses back.
        WriteString(section, key, CStr(value))
        Flush()
    End Sub

    Public Sub WriteBoolean(ByVal section As String, ByVal key As String, ByVal value As Boolean)
        ' The Boolean is stored as the integer Sabitler.CInt_ produces for it. GetBoolean turns it
        ' back into True only when that integer is 1.
        WriteString(section, key, CStr(Sabitler.CInt_(value, 0)))
        Flush()
    End Sub

    Private Sub Flush()
        FlushPrivateProfileString(0, 0, 0, _strFilename)
    End Sub
End Class
