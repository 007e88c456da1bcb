' Wraps Windows CE registry calls in coredll.dll to open, read, write and close keys under
' HKEY_CURRENT_USER, and also imports PlaySound. A caller opens a key with RegistryOpenKey, passes
' the returned handle to RegistryGetValue or RegistrySetValue, then releases it with
' RegistryCloseKey. Each wrapper swallows exceptions and reports failure by returning 0, an empty
' string or False.
Option Strict Off

Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Public Module RegEdit
    Private Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002

    Private Const REG_BINARY As Integer = 3
    Private Const REG_DWORD As Integer = 4
    Private Const REG_SZ As Integer = 1

    Public Declare Function PlaySound Lib "coredll.dll" Alias "PlaySound" _
    (ByVal pszSound As String, _
    ByVal hMod As IntPtr, _
    ByVal fdwSound As Int32) _
    As Integer

    Public Declare Function RegOpenKeyEx Lib "coredll.dll" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegCloseKey Lib "coredll.dll" (ByVal hKey As Integer) As Integer
    Private Declare Function RegistryGetString Lib "coredll.dll" (ByVal hKey As Integer, ByVal pszSubKey As String, ByVal pszValueName As String, ByVal pszData As System.Text.StringBuilder, ByVal size As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "coredll.dll" (ByVal hKey As Integer, ByVal pszValueName As String, ByVal lpReserved As String, ByRef lpType As Integer, ByVal pszData As System.Text.StringBuilder, ByRef size As Integer) As Integer
    Private Declare Function RegSetValueEx Lib "coredll.dll" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal size As Integer) As Integer

    Public Function RegistryOpenKey(ByVal sSubKey As String) As Integer
        Dim iKey As Integer = 0
        Try
            ' The status code is not checked, so the caller sees only the handle in iKey, which
            ' starts at 0.
            Dim intResult As Integer = RegOpenKeyEx(HKEY_CURRENT_USER, sSubKey, 0, 0, iKey)
        Catch ex As Exception

        End Try
        Return iKey
    End Function

    Public Function RegistryCloseKey(ByVal iKey As Integer) As Boolean
        Dim bRet As Boolean = False
        Try
            Dim iResult As Integer = RegCloseKey(iKey)
            ' A return of 0 is ERROR_SUCCESS; any other code leaves the result False.
            If iResult = 0 Then bRet = True
        Catch ex As Exception

        End Try
        Return bRet
    End Function

    Public Function RegistryGetValue(ByVal iKey As Integer, ByVal sValueName As String) As String
        Dim hBuffer As New System.Text.StringBuilder(255)
        Dim ivType As Integer = 0
        ' The size goes in as a byte count and comes back as the number of bytes written.
        Dim cbLen As Integer = 255
        Dim sRet As String = String.Empty
        Try
            ' The value type lands in ivType but is not checked, so the buffer is read as text
            ' whatever the type.
            Dim ret As Integer = RegQueryValueEx(iKey, sValueName, String.Empty, ivType, hBuffer, cbLen)
            If ret = 0 Then sRet = hBuffer.ToString
        Catch ex As Exception

        End Try
        Return sRet
    End Function

    Public Function RegistrySetValue(ByVal iKey As Integer, ByVal sValueName As String, ByVal sValue As String) As Boolean
        Dim bRet As Boolean = False
        Try
            ' The length passed is the UTF-16 byte count, two bytes per character, so "abc" gives
            ' 6, without a terminating null.
            Dim bytesArray As Byte() = System.Text.Encoding.Unicode.GetBytes(sValue)
            Dim iResult As Integer = RegSetValueEx(iKey, sValueName, 0, REG_SZ, sValue, bytesArray.Length)
            If iResult = 0 Then bRet = True
        Catch ex As Exception

        End Try
        Return bRet
    End Function

End Module
