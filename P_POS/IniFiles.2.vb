' Reads and writes key values in an INI file through the ANSI Win32 private-profile functions in
' kernel32. A constructor fixes the file path once, and every read and write then targets that
' path. When no file name is given, genel.ini is used, either in the application's startup folder
' or in a folder the caller names. Integers and booleans are stored as text, with booleans as 1 or
' 0. Each write ends with a flush call that passes zeros for section, key and value.
Imports System.Text
Imports System.Runtime.InteropServices

''' 
''' The IniFiles class is used to save small information between application runs.
''' These information is normally placed in a file with the extension INI.
''' 
Public Class IniFiles
    Private _strFilename As String

    ' Declare the Win32 API methods
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Ansi Function GetPrivateProfileInt Lib "kernel32.dll" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Int32, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Binds the same WritePrivateProfileStringA entry point with Integer parameters, so the zeros
    ''' passed by Flush reach the function as null pointers.
    ''' </summary>
    Private Declare Ansi Function FlushPrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As Integer, ByVal lpKeyName As Integer, ByVal lpString As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The path is joined by plain concatenation, so fileName "pos.ini" gives StartupPath\pos.ini.
    ''' </summary>
    Public Sub New(Optional ByVal fileName As String = "")
        If fileName = "" Then
            _strFilename = System.Windows.Forms.Application.StartupPath + "\genel.ini"
        Else
            _strFilename = System.Windows.Forms.Application.StartupPath + "\" + fileName
        End If
    End Sub

    ''' <summary>
    ''' Same joining rule, but rooted at klasor instead of the startup folder.
    ''' </summary>
    Public Sub New(ByVal klasor As String, Optional ByVal fileName As String = "")
        If fileName = "" Then
            _strFilename = klasor + "\genel.ini"
        Else
            _strFilename = klasor + "\" + fileName
        End If
    End Sub

    ReadOnly Property FileName() As String
        Get
            Return _strFilename
        End Get
    End Property

    Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim strTemp As New StringBuilder(256)
        Dim i As Int32
        ' The API returns the number of characters it copied into the 256-character buffer, so
        ' longer values come back cut short. For a missing key the default is copied instead,
        ' which means an empty default yields String.Empty.
        i = IniFiles.GetPrivateProfileString(section, key, [default], strTemp, strTemp.Capacity, _strFilename)
        If i > 0 Then
            Return Left(strTemp.ToString, i)
        Else
            Return String.Empty
        End If

    End Function

    Function GetInteger(ByVal section As String, ByVal key As String, ByVal [default] As Integer) As Integer
        Return IniFiles.GetPrivateProfileInt(section, key, [default], _strFilename)
    End Function

    Function GetBoolean(ByVal section As String, ByVal key As String, ByVal [default] As Boolean) As Boolean
        ' Only a stored value of exactly 1 reads as True, so any other integer, including other
        ' nonzero values, reads as False.
        Return (IniFiles.GetPrivateProfileInt(section, key, CInt_([default], 0), _strFilename) = 1)
    End Function

    Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        IniFiles.WritePrivateProfileString(section, key, value, _strFilename)
        Flush()
    End Sub

    ''' <summary>
    ''' WriteString already flushes, so this call reaches the flush twice.
    ''' </summary>
    Sub WriteInteger(ByVal section As String, ByVal key As String, ByVal value As Integer)
        WriteString(section, key, CStr(value))
        Flush()
    End Sub

    Sub WriteBoolean(ByVal section As String, ByVal key As String, ByVal value As Boolean)
        WriteString(section, key, CStr(CInt_(value, 0)))
        Flush()
    End Sub

    Private Sub Flush()
        ' stores all the cached changes to the ini file
        IniFiles.FlushPrivateProfileString(0, 0, 0, _strFilename)
    End Sub
End Class
