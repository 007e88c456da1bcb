' Stand-in for the phone's connection library: the device registry.
' Under the device folder, HKEY_CURRENT_USER and HKEY_LOCAL_MACHINE are folders, a key is a
' sub-folder and a value is a text file named after the value, holding its string.
Namespace OpenNETCF.Desktop.Communication

    Public Class CERegistry
        Public Shared ReadOnly Property CurrentUser() As CERegistryKey
            Get
                Return New CERegistryKey("HKEY_CURRENT_USER")
            End Get
        End Property

        Public Shared ReadOnly Property LocalMachine() As CERegistryKey
            Get
                Return New CERegistryKey("HKEY_LOCAL_MACHINE")
            End Get
        End Property
    End Class

    Public Class CERegistryKey
        Private msKey As String

        Friend Sub New(ByVal sKey As String)
            msKey = sKey
        End Sub

        'Gives Nothing for a missing key
        Public Function OpenSubKey(ByVal sName As String, ByVal bWritable As Boolean) As CERegistryKey
            Dim subKey As New CERegistryKey(msKey & "\" & sName)
            If Not Directory.Exists(RAPI.DevicePath(subKey.msKey)) Then Return Nothing
            Return subKey
        End Function

        'Gives Nothing for a missing value
        Public Function GetValue(ByVal sName As String) As Object
            Dim sFile As String = RAPI.DevicePath(msKey & "\" & sName)
            If Not File.Exists(sFile) Then Return Nothing
            Return File.ReadAllText(sFile)
        End Function

        Public Sub SetValue(ByVal sName As String, ByVal objValue As Object)
            File.WriteAllText(RAPI.DevicePath(msKey & "\" & sName), objValue.ToString)
        End Sub

        Public Sub Close()
        End Sub
    End Class

End Namespace
