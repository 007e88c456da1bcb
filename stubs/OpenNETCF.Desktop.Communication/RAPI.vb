' Stand-in for the phone's connection library (the desktop end of the device connection).
' A folder on this machine plays the phone: the environment variable RAPI_DEVICE names it.
' Unset, or no such folder: no device is connected.
Namespace OpenNETCF.Desktop.Communication

    Public Class RAPI
        Implements IDisposable

        Public Event RAPIConnected()
        Public Event RAPIDisconnected()

        'Events reach the thread that made this object, as a phone plugged in or pulled out
        Private mContext As SynchronizationContext = SynchronizationContext.Current
        Private mWatch As Timer
        Private mbWatching As Boolean
        'The state last told through an event
        Private mbTold As Boolean

        'The folder that plays the phone, or Nothing when none is there
        Friend Shared Function DeviceFolder() As String
            Dim sFolder As String = Environment.GetEnvironmentVariable("RAPI_DEVICE")
            If String.IsNullOrEmpty(sFolder) OrElse Not Directory.Exists(sFolder) Then Return Nothing
            Return sFolder
        End Function

        'A device path such as \My Documents\MyNotes.xml lies under the device folder
        Friend Shared Function DevicePath(ByVal sPath As String) As String
            Dim sFolder As String = DeviceFolder()
            If sFolder Is Nothing Then Throw New IOException("No device is connected!")
            Return Path.Combine(sFolder, sPath.Replace("\"c, Path.DirectorySeparatorChar).TrimStart(Path.DirectorySeparatorChar))
        End Function

        Public ReadOnly Property Connected() As Boolean
            Get
                Return mbWatching AndAlso DeviceFolder() IsNot Nothing
            End Get
        End Property

        'Returns at once; the events tell when the device comes and goes
        Public Sub Connect(ByVal bWaitForInit As Boolean, ByVal iTimeout As Integer)
            mbWatching = True
            mbTold = False
            If mWatch Is Nothing Then mWatch = New Timer(AddressOf Watch, Nothing, 0, 250)
        End Sub

        Private Sub Watch(ByVal state As Object)
            SyncLock Me
                Dim bNow As Boolean = DeviceFolder() IsNot Nothing
                If Not mbWatching OrElse bNow = mbTold Then Return
                mbTold = bNow
                If mContext Is Nothing Then
                    Tell(bNow)
                Else
                    mContext.Post(AddressOf Tell, bNow)
                End If
            End SyncLock
        End Sub

        Private Sub Tell(ByVal bConnected As Object)
            If Not mbWatching Then Return
            If bConnected Then
                RaiseEvent RAPIConnected()
            Else
                RaiseEvent RAPIDisconnected()
            End If
        End Sub

        Public Sub Disconnect()
            mbWatching = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mbWatching = False
            If mWatch IsNot Nothing Then mWatch.Dispose()
            mWatch = Nothing
        End Sub

        Public Function DeviceFileExists(ByVal sRemoteFileName As String) As Boolean
            Return File.Exists(DevicePath(sRemoteFileName))
        End Function

        Public Sub CopyFileFromDevice(ByVal sLocalFile As String, ByVal sRemoteFile As String, ByVal bOverwrite As Boolean)
            File.Copy(DevicePath(sRemoteFile), sLocalFile, bOverwrite)
        End Sub

        Public Sub CopyFileToDevice(ByVal sLocalFile As String, ByVal sRemoteFile As String, ByVal bOverwrite As Boolean)
            File.Copy(sLocalFile, DevicePath(sRemoteFile), bOverwrite)
        End Sub

        Public Sub CopyFileOnDevice(ByVal sExistingFile As String, ByVal sNewFile As String, ByVal bOverwrite As Boolean)
            File.Copy(DevicePath(sExistingFile), DevicePath(sNewFile), bOverwrite)
        End Sub
    End Class

End Namespace
