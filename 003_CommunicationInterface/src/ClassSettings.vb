''' <summary>
''' Reads and writes string values in an INI file through the Win32 private-profile functions. By
''' default it uses a file named after the product in the application folder, and FileName can point
''' it at another file. Each call passes the current file name straight to kernel32, so every read
''' or write goes to the file on disk.
''' </summary>
Public Class ClassSettings
    Private m_FileName As String = String.Empty
    Private Declare Function GetProfileInt Lib "kernel32" Alias "GetProfileIntA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Long) As Long
    Private Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Long) As Long
    Private Declare Function WriteProfileString Lib "kernel32" Alias "WriteProfileStringA" (ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Long
    Private Declare Function GetProfileSection Lib "kernel32" Alias "GetProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Long) As Long
    Private Declare Function WriteProfileSection Lib "kernel32" Alias "WriteProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String) As Long
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Long, ByVal lpFileName As String) As Long
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Long, ByVal lpFileName As String) As Long
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Long

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property

    Public Sub New()
        ' For example, a product named App installed in C:\Prog uses C:\Prog\App.INI.
        m_FileName = My.Application.Info.DirectoryPath & "\" & My.Application.Info.ProductName & ".INI"
    End Sub

    Public Function GetSetting(ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim _ReturnString As String = String.Empty
        Dim _ReturnStringLength As Integer

        ' A 256-character buffer is used. The API returns the number of characters copied, without
        ' the terminating null, so Left cuts off the space padding. For the value COM3 it returns
        ' 4 and the result is "COM3". A missing key yields DefaultValue, and longer values are
        ' truncated to 255 characters.
        _ReturnString = Space(256)
        _ReturnStringLength = GetPrivateProfileString(SectionName, KeyName, DefaultValue, _ReturnString, Len(_ReturnString), m_FileName)
        GetSetting = Left(_ReturnString, _ReturnStringLength)
    End Function

    Public Sub SaveSetting(ByVal SectionName As String, ByVal KeyName As String, ByVal KeyValue As String)
        ' The API's return value is ignored, so a failed write is not reported. Passing Nothing as
        ' KeyValue deletes the key.
        WritePrivateProfileString(SectionName, KeyName, KeyValue, m_FileName)
    End Sub

End Class
