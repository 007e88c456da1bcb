' Main window of a desktop editor for a notes data file that lives on a Windows CE device reached
' over RAPI. On each connect, the RAPIConnected handler reads the device name and the data file
' path from the device registry. It then copies the device file to a per-device local XML file,
' unless the user keeps a leftover one, and RAPIConnect loads that file into appData and enables
' the form. Edits, imports, deletes and category changes go through appData, which is backed by
' the local file; that file is pushed back to the device on Save or on close, with .bak copies
' kept on both sides. While the form holds the data, a FileLock value of "desktop" is written to
' the device registry, and it is cleared on close. The category combo filters the note list, and
' each list item carries its note's key in sub-item 1 for later lookups.
Imports System.IO
Imports System.Xml
Imports System.Data
Imports OpenNETCF.Desktop.Communication


Public Class MainForm

    ''' <summary>
    ''' Created in MainForm_Load, and disconnected and disposed in MainForm_FormClosed. WithEvents
    ''' wires the RAPIConnected and RAPIDisconnected handlers, and every device registry or file
    ''' helper below checks Connected before using it.
    ''' </summary>
    Private WithEvents m_rapi As RAPI

    'Class level variable

    'The ApplicationData object
    Private appData As ApplicationData


    'Sort order of the listview
    Private miSortOrder As System.Windows.Forms.SortOrder = Windows.Forms.SortOrder.Ascending

    ''' <summary>
    ''' Index of the list view column the items are sorted by. Together with miSortOrder it is
    ''' reapplied through a new comparer after each repopulation, and lvwNotes_ColumnClick clears
    ''' this column's header image before switching.
    ''' </summary>
    Private miSortColumn As Integer = 0

    'Form initializing flag
    Private mbInitializing As Boolean

    'Flag to determine wether to show the date and time in the remainder alert
    Private mbShowDate As Boolean = False

    'Flag to determine wether SMS is enabled for this device
    Private mbEnableSMS As Boolean = False

    'Variable to store the current font size of the application
    Private miFontSize As Common.FontSize = Common.FontSize.Medium

    'variable to store the data file path 
    Private msDeviceFilePath As String = String.Empty

    'variable to store the application data file path in the desktop
    Private msDesktopFilePath As String = String.Empty

    'flag to indicate file existence in the device
    Private mbDeviceFileExist As Boolean = False

    'variable to store the device name
    Private msDeviceName As String = String.Empty

    Private Const IMG_CONNECTED As Integer = 5
    Private Const IMG_DISCONNECTED As Integer = 6

    'flag to temporarily suspend saving data to the device
    Private mbDontSaveInDevice As Boolean = False

    'flag to indidate a device change
    Private mbDeviceChanged As Boolean = False

    '-- This will allow control to change on another thread
    Public Delegate Sub SetRapiCallback(ByVal bConnected As Boolean)

#Region "Form Events"

    ''' <summary>
    ''' Only closes the form; pushing to the device, the local backup and releasing the device lock
    ''' all happen in MainForm_FormClosing.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsBtnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs after MainForm_FormClosing has finished its device copies and registry write, so the
    ''' RAPI connection is released only once nothing else needs it; Application.Exit then closes
    ''' any other open forms as well.
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        m_rapi.Disconnect()
        m_rapi.Dispose()

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Order on close: push the local file to the device unless mbDontSaveInDevice is set, back up
    ''' the local file as .bak, delete the local file only when the push happened and the device is
    ''' still connected, then clear the FileLock value. Nothing is saved when no device file path
    ''' was found or no data was loaded, but the lock is still cleared, which only takes effect
    ''' while connected.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If msDeviceFilePath <> String.Empty Then
            If Not IsNothing(appData) Then
                ' Set by Exit Without Saving or a failed push; skips the push to the device but
                ' still takes the local backup.
                If mbDontSaveInDevice = False Then
                    If SaveFileToDevice() = False Then
                        If MsgBox("Data couldn't be saved in to device!" & vbNewLine & "Would you like the application to stay open to try again?", True, True) = DialogResult.Yes Then
                            ' Cancelling returns before the lock is cleared, so the device keeps
                            ' showing the desktop lock while the user retries.
                            e.Cancel = True
                            Return
                        End If
                        ' Nothing was pushed, so the local file is kept for the next connect.
                        mbDontSaveInDevice = True
                    End If
                End If

                Try
                    'make a backup file
                    If File.Exists(msDesktopFilePath) = True Then
                        ' The previous backup is overwritten each time, so only the copy from the
                        ' last close is kept.
                        File.Copy(msDesktopFilePath, msDesktopFilePath & ".bak", True)

                        ' With the local copy gone, the next connect copies fresh data from the
                        ' device without asking; when the push was skipped the file stays, and
                        ' m_rapi_RAPIConnected then offers to keep it.
                        If mbDontSaveInDevice = False And m_rapi.Connected Then
                            'delete the desktop data file since it is already saved in device
                            'goto startup mode
                            'this 'would to a reload when the program is opened to check device changes(live voice fix from smartphone)
                            File.Delete(msDesktopFilePath)
                        End If
                    End If

                Catch ex As Exception
                    ' A backup failure is only reported; the close still goes ahead.
                    MsgBox("Error in saving a backup file!" & vbNewLine & ex.Message)
                End Try
            End If
        End If

        'Release the lock in the device
        SetDeviceRegValue("FileLock", "")

    End Sub

    'Get the application registry settings and activate the application
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both icons share one spot, so RAPIConnect swaps them by toggling Visible.
        PicConnect.Location = PicDisconnect.Location
        ' Everything stays disabled until a connect loads the data file.
        DisableEverything(True)

        ' initialize the RAPI object
        m_rapi = New RAPI

        ' Only starts the connection; the data is loaded later by the RAPIConnected handler, which
        ' then calls RAPIConnect.
        ConnectToDevice()

    End Sub

#End Region

    ''' <summary>
    ''' Brings the form in line with the connection state. On connect it enables saving, shows the
    ''' device name, and loads the local data file when nothing is loaded yet or a different device
    ''' was attached. On disconnect it saves the loaded data to the local file, warns, and starts
    ''' waiting for the next connection.
    ''' </summary>
    Private Sub RAPIConnect(ByVal bConnected As Boolean)
        ' RAPI events can be raised off the UI thread; in that case the method calls itself again
        ' through Invoke, which runs it on the form's thread and waits for it, so the controls
        ' below are only touched there.
        If LblMessage.InvokeRequired Then
            Dim d As New SetRapiCallback(AddressOf RAPIConnect)

            Invoke(d, New Object() {bConnected})
        Else
            Dim sCategory As String
            If bConnected Then

                tsBtnConnect.Enabled = False
                tsBtnSave.Enabled = True

                mnuConnect.Enabled = False
                mnuSave.Enabled = True

                LblMessage.Text = "Connected" & IIf(msDeviceName <> String.Empty, " to " & msDeviceName, String.Empty)
                LblMessage.ForeColor = Color.Green

                StatusLeft.Text = ""

                PicDisconnect.Visible = False
                PicConnect.Visible = True
                ToolTip1.SetToolTip(PicConnect, LblMessage.Text)


                'If connected for the first time, repopulate the data
                'Or reopen the data, if the device has changed (e.g connected to a different smartphone)
                If IsNothing(appData) Or mbDeviceChanged = True Then

                    ' By now m_rapi_RAPIConnected has copied the device file to msDesktopFilePath
                    ' unless the user kept the local copy, so GetData reads that local file. A
                    ' known path is enough even when the device file was not found, and GetData is
                    ' then tried on whatever the local path holds.
                    If mbDeviceFileExist = True Or msDeviceFilePath <> String.Empty Then

                        ' "0" is the value of the "All" entry that PopulateCategory adds first, so
                        ' a fresh load shows every note; Val turns it back into 0 for
                        ' SelectCategory.
                        sCategory = "0"
                        If GetData() = False Then Exit Sub

                        DisableEverything(False)

                        ' PopulateCategory leaves no selection and suppresses the change event;
                        ' the SelectCategory call below is what fires SelectedIndexChanged and
                        ' fills the list.
                        PopulateCategory(CboCategory, True)

                        If sCategory.Trim <> String.Empty Then SelectCategory(CboCategory, Val(sCategory))

                        ' Fallback when no entry matched, so the list is still filled from the
                        ' first entry.
                        If CboCategory.SelectedIndex < 0 Then
                            If CboCategory.Items.Count > 0 Then
                                CboCategory.SelectedIndex = 0
                            End If
                        End If
                    ElseIf msDeviceFilePath = String.Empty Then
                        ' No path means the device has no data file entry, so the controls stay
                        ' disabled.
                        DisableEverything(True)
                    End If
                End If
            Else
                'save and close the open smartphone data file 
                If Not IsNothing(appData) Then
                    ' Writes the in-memory notes to the local per-device file so edits made while
                    ' disconnected are kept; on the next connect m_rapi_RAPIConnected can find
                    ' this file and ask whether to keep it.
                    appData.SaveFile()
                    MsgBox("Your device [" & msDeviceName & "] was disconnected from your computer! Please be aware that any changes you make here when the device is disconnected, could be overwritten inadvertently when you connect the device next time! " & vbNewLine & vbNewLine & "(It is always safe to close this application before disconnecting the device!)")
                End If

                ' Only the connect and save controls change; the rest stay as they were, so the
                ' loaded data can still be edited locally.
                tsBtnConnect.Enabled = True
                tsBtnSave.Enabled = False

                mnuConnect.Enabled = True
                mnuSave.Enabled = False

                LblMessage.Text = "Not Connected"
                LblMessage.ForeColor = Color.Red

                PicDisconnect.Visible = True
                PicConnect.Visible = False
                
                'Get ready for the next connect
                ConnectToDevice()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True disables and False enables the toolbar, the main menu items, the category controls and
    ''' the note list together.
    ''' </summary>
    Private Sub DisableEverything(ByVal bFlag As Boolean)
        ToolStrip1.Enabled = Not bFlag
        QuickNotesToolStripMenuItem.Enabled = Not bFlag
        mnuSave.Enabled = Not bFlag
        mnuExitWithoutSave.Enabled = Not bFlag

        CboCategory.Enabled = Not bFlag
        CmdBrowse.Enabled = Not bFlag
        lvwNotes.Enabled = Not bFlag
    End Sub

    ''' <summary>
    ''' Writes a string value under DevRegSettingsPath in the device's current-user hive. Returns
    ''' True only when connected and the write did not throw; when disconnected it returns False
    ''' without a message. Used for FileLock: "desktop" while this form holds the data, empty on
    ''' close.
    ''' </summary>
    Private Function SetDeviceRegValue(ByVal sValueName As String, ByVal sValueStr As String) As Boolean
        Dim bRet As Boolean = False

        Try
            If m_rapi.Connected Then

                ' Opened writable; any failure, including the settings key being absent, is caught
                ' below and reported with the install hint.
                Dim key As CERegistryKey = CERegistry.CurrentUser.OpenSubKey(DevRegSettingsPath, True)

                key.SetValue(sValueName, sValueStr)
                key.Close()
                bRet = True
            End If
        Catch ex As Exception
            MsgBox("Error in writing to the device registry:" & ex.Message & vbNewLine & "Please check if you have installed " & AppNameSmartPhone & " in your device!")
        End Try

        SetDeviceRegValue = bRet
    End Function

    ''' <summary>
    ''' Returns the value trimmed, or an empty string when disconnected, when the key or value is
    ''' absent, or after an error, so callers test for empty instead of catching.
    ''' </summary>
    Private Function GetDeviceRegValue(ByVal sValueName As String) As String
        Dim sValue As String = String.Empty

        Try
            If m_rapi.Connected Then

                Dim key As CERegistryKey = CERegistry.CurrentUser.OpenSubKey(DevRegSettingsPath, False)

                If Not IsNothing(key) Then
                    Dim objVal = key.GetValue(sValueName)

                    If Not IsNothing(objVal) Then
                        sValue = objVal.ToString.Trim
                    End If
                End If
                key.Close()
            End If
        Catch ex As Exception
            MsgBox("Error in reading from the device registry:" & ex.Message & vbNewLine & "Please check if you have installed " & AppNameSmartPhone & " in your device!")
        End Try

        GetDeviceRegValue = sValue
    End Function

    ''' <summary>
    ''' Reads the device's name from the Ident key of its local-machine hive. The name keys the
    ''' local data file, so each device gets its own desktop copy; an empty name gives a file name
    ''' that starts with the underscore.
    ''' </summary>
    Private Function GetDeviceName() As String
        Dim sValue As String = String.Empty

        Try
            If m_rapi.Connected Then

                Dim key As CERegistryKey = CERegistry.LocalMachine.OpenSubKey("Ident", False)

                If Not IsNothing(key) Then
                    Dim objVal = key.GetValue("Name")

                    If Not IsNothing(objVal) Then
                        sValue = objVal.ToString.Trim
                    End If
                End If
                key.Close()
            End If
        Catch ex As Exception
            MsgBox("Error in reading from the device registry:" & ex.Message & vbNewLine & "Please check if you have installed " & AppNameSmartPhone & " in your device!")
        End Try
        GetDeviceName = sValue

    End Function


    ''' <summary>
    ''' Runs on every connect. It resolves the device name and both file paths, checks the device
    ''' lock, copies the device file over the local copy when needed, sets FileLock to "desktop",
    ''' and always ends by calling RAPIConnect(True), even after an error here.
    ''' </summary>
    Private Sub m_rapi_RAPIConnected() Handles m_rapi.RAPIConnected
        Try

            ' Kept to tell whether a different device was attached; the comparison below sets
            ' mbDeviceChanged, which RAPIConnect also uses to decide on a reload.
            Dim oldDeviceName As String = msDeviceName
            msDeviceName = GetDeviceName()
            ' One local file per device: a device named Phone1 gives AppPath\Phone1_ followed by
            ' xmlApplicationData.
            msDesktopFilePath = AppPath & "\" & msDeviceName & "_" & xmlApplicationData

            msDeviceFilePath = GetDeviceRegValue("DataFilePath").Trim
            If msDeviceFilePath <> String.Empty Then
                ' Cuts the registry value just after the last ".xml", so a value of
                ' \Data\notes.xml followed by extra text keeps only \Data\notes.xml.
                msDeviceFilePath = msDeviceFilePath.Substring(0, msDeviceFilePath.LastIndexOf(".xml") + 4)
            End If

            If msDeviceFilePath.Trim <> String.Empty Then
                ' Whether the file exists decides if the lock is checked, if the file is copied
                ' here, and if the device copy is backed up before later pushes.
                mbDeviceFileExist = m_rapi.DeviceFileExists(msDeviceFilePath)
            Else
                mbDeviceFileExist = False
            End If

            If mbDeviceFileExist = True Then
                Dim sLockStatus As String = GetDeviceRegValue("FileLock")

                ' "device" in any case means the device-side application holds the file; this only
                ' warns and does not stop the connect.
                If sLockStatus.Trim.ToLower = "device" Then
                    MsgBox(AppNameSmartPhone & " is open in your device [" & msDeviceName & "]! Please close that application before you make any changes here! Making changes in both at the same time could overwrite the other inadvertently!")
                End If

                '---------------------------
                'get the notes data file
                '---------------------------
                mbDeviceChanged = Not (oldDeviceName = msDeviceName)

                ' Reload only on first load or a device switch; a reconnect of the same device
                ' keeps the data already in memory.
                If IsNothing(appData) Or mbDeviceChanged = True Then
                    If Not IsNothing(appData) Then
                        ' The previous device's data goes to its own local file before being
                        ' dropped, so it is kept for that device's next connect.
                        appData.SaveFile()
                        appData = Nothing
                    End If

                    Dim FromDevice As Boolean = True

                    ' A leftover local file means the last session ended without a completed push,
                    ' since a successful close deletes it. Yes keeps working with it; No lets the
                    ' device copy overwrite it.
                    If File.Exists(msDesktopFilePath) = True Then
                        FromDevice = MsgBox("Your notes data in your computer was not saved in to your device [" & msDeviceName & "] last time!" & vbNewLine & "Would you like to work with this data instead from the device?" & vbNewLine & "(Clicking 'No' will copy the device data to your computer. Any changes you made here when the device was disconnected could be lost!)", True, True) = DialogResult.No
                    End If

                    If FromDevice = True Then
                        ' msDesktopFilePath is the destination and msDeviceFilePath the source,
                        ' and an existing local file is overwritten.
                        Me.m_rapi.CopyFileFromDevice(msDesktopFilePath, msDeviceFilePath, True)
                    End If
                End If
            ElseIf msDeviceFilePath.Trim = String.Empty Then
                'may be the data file registry entry is lost in the device
                MsgBox("Can't find QuickNotes data file in your device [" & msDeviceName & "]! Please check if you have installed the application correctly!" & vbNewLine & vbNewLine & "If you are running this for the first time, please exit and run QuickNotes in your device atleast once!")
            End If

            'Set the FileLock key in device registry 
            SetDeviceRegValue("FileLock", "desktop")
        Catch ex As Exception
            ' Errors are only shown; RAPIConnect still runs below, so the status switches to
            ' connected.
            MsgBox("Error connecting to device: " + ex.Message)
        End Try

        RAPIConnect(True)
    End Sub


    Private Sub m_rapi_RAPIDisconnected() Handles m_rapi.RAPIDisconnected
        ' Disconnects go through the same UI method as connects.
        RAPIConnect(False)
    End Sub

#Region "Form Methods"

    'Create an application data object
    'There is no need to release the old data object
    'as only one object is created for open Ur existing one is OK
    Private Function GetData() As Boolean
        ' Replaces appData with a fresh load of the local file. If the constructor throws, the
        ' assignment never happens, so the previous object (or Nothing) stays and False is
        ' returned.
        Try
            appData = New ApplicationData(msDesktopFilePath)
            GetData = True
        Catch ex As Exception
            MsgBox(ex.Message)
            GetData = False
        End Try
    End Function

    'Populate the data of the Listview
    Private Sub PopulateListView(ByVal bOpenDataFile As Boolean)
        Dim ds As DataSet
        Dim dr As DataRow
        Dim itmX As ListViewItem

        Dim sFilter As String

        ' True reloads the local file first; callers pass False to show what is already in memory.
        If bOpenDataFile = True Then
            'Open the data file
            If GetData() = False Then
                Exit Sub
            End If
        End If

        Try
            ds = appData.DataSet

            ' Without the notes table the list is left as it was.
            If ds.Tables.Contains(TableName) = False Then
                Exit Sub
            End If

            lvwNotes.Items.Clear()

            ' The sorter is removed while items are added, so the list is not re-sorted on each
            ' Add; the comparer set after the loop sorts once.
            lvwNotes.ListViewItemSorter = Nothing

            ' Filter from the combo's value: a positive category id gives "category = id" (id 3
            ' shows only category 3). The value -1, the Undefined entry, matches notes whose
            ' category is null or negative. The value 0 (All) or no selection uses "key > 0",
            ' every note with a positive key.
            If CboCategory.SelectedIndex >= 0 Then
                If CboCategory.SelectedValue > 0 Then
                    sFilter = "category = " + CboCategory.SelectedValue
                ElseIf CboCategory.SelectedValue = -1 Then
                    sFilter = "IsNull(category, -1) = -1 or category < 0"
                Else
                    sFilter = "key > 0"
                End If
            Else
                sFilter = "key > 0"
            End If

            ' Rows come out ordered by title; the comparer installed afterwards then orders them
            ' by the chosen column.
            For Each dr In ds.Tables(TableName).Select(sFilter, "title asc")
                itmX = New ListViewItem(dr.Item("title").ToString)

                ' The key in sub-item 1 is how edit, delete and change-category find the row
                ' again.
                itmX.SubItems.Add(dr.Item("key").ToString)
                itmX.SubItems.Add(FormatDateTime(CDate(dr.Item("datetime").ToString), DateFormat.ShortDate))

                itmX.SubItems.Add(dr.Item("desc"))

                itmX.ToolTipText = dr.Item("desc")

                ' Importance is used directly as the row's image index. A null importance shows
                ' Normal's image, the same default the editor and the CSV import use.
                If IsDBNull(dr.Item("importance")) Then
                    itmX.ImageIndex = Common.Priority.Normal
                Else
                    itmX.ImageIndex = dr.Item("importance")
                End If

                lvwNotes.Items.Add(itmX)
            Next

            lvwNotes.ListViewItemSorter = New Common.ListViewItemComparer(miSortColumn, miSortOrder)

            ' An empty list is disabled; AddListItem enables it again when a note is added.
            If lvwNotes.Items.Count > 0 Then
                lvwNotes.Enabled = True
            Else
                lvwNotes.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Menu state is refreshed even after an error, so it matches whatever the list holds.
        EnableMenus()
    End Sub

    'Populate the category
    Private Sub PopulateCategory(ByRef CboBox As ComboBox, ByVal bAddDefault As Boolean)
        Dim ds As DataSet
        Dim dr As DataRow
        Dim aItems As ArrayList

        Try
            ds = appData.DataSet

            ' Without a category table the combo keeps its old items.
            If ds.Tables.Contains(CatTable) = False Then
                Exit Sub
            End If

            aItems = New ArrayList

            ' Only the main filter combo gets the "All" entry with value 0; the edit and
            ' change-category dialogs get real categories and Undefined only.
            If bAddDefault Then
                aItems.Add(New ComboItem(0, "All"))
            End If

            ' Categories with a positive id come sorted by name, then "Undefined" (-1) is always
            ' last; with categories Work and Home the filter combo reads All, Home, Work,
            ' Undefined.
            For Each dr In ds.Tables(CatTable).Select("id > 0", "Name Asc")
                aItems.Add(New ComboItem(dr.Item("id"), dr.Item("name")))
            Next

            aItems.Add(New ComboItem(-1, "Undefined"))

            ' Binding a new DataSource can raise SelectedIndexChanged; the flag makes
            ' CboCategory_SelectedIndexChanged ignore it, and the selection is reset to none so
            ' the caller chooses it.
            mbInitializing = True
            CboBox.DataSource = aItems
            CboBox.DisplayMember = "ItemName"
            CboBox.ValueMember = "ItemValue"

            CboBox.SelectedIndex = -1
            mbInitializing = False

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "Toolbar Button / menu click Methods"

    'Connect to the device
    Private Sub tsBtnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnConnect.Click, mnuConnect.Click
        ConnectToDevice()
    End Sub

    Private Sub ConnectToDevice()
        ' Returns at once when already connected, so repeated clicks do not start a second
        ' connect.
        If m_rapi.Connected Then
            Return
        End If

        ' The connect controls stay disabled while connecting; RAPIConnect enables them again on a
        ' disconnect.
        mnuConnect.Enabled = False
        tsBtnConnect.Enabled = False

        StatusLeft.Text = "Connecting to device..."

        '26/10/2009: increased timeout 
        m_rapi.Connect(False, -1)

    End Sub

    ''' <summary>
    ''' Scans every entry and selects the one whose value equals iItemData. With duplicates the last
    ''' match wins, and with no match the selection is left unchanged, which is why callers check
    ''' SelectedIndex afterwards.
    ''' </summary>
    Private Sub SelectCategory(ByRef CboBox As ComboBox, ByVal iItemData As Integer)
        Dim ctrl As ComboItem
        Dim iNdx As Integer

        For iNdx = 0 To CboBox.Items.Count - 1
            ctrl = CboBox.Items(iNdx)

            If Convert.ToInt32(ctrl.ItemValue) = iItemData Then
                CboBox.SelectedIndex = iNdx
            End If
        Next
    End Sub

    'refresh the list when the user selects a different category
    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged
        ' Ignores the events raised while PopulateCategory rebinds the combo.
        If mbInitializing Then
            Return
        End If

        ' -1 means the selection was cleared, so there is nothing to filter by.
        If CboCategory.SelectedIndex < 0 Then
            Return
        End If

        PopulateListView(False)
    End Sub

    'Close the form
    Private Sub CloseApp(ByVal bSaveInDevice As Boolean)
        ' Same save, backup and delete steps as MainForm_FormClosing, but the caller chooses
        ' whether to push. Me.Close then runs MainForm_FormClosing; after a push here the local
        ' file is already gone, so that handler finds no local file to push or back up.
        If msDeviceFilePath <> String.Empty Then
            'Save and close
            If Not IsNothing(appData) Then
                If bSaveInDevice = True Then
                    If SaveFileToDevice() = False Then
                        ' Yes leaves the form open; No goes on to the backup and the close.
                        If MsgBox("Data couldn't be saved in to device!" & vbNewLine & "Would you like the application to stay open to try again?", True, True) = DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                End If

                Try
                    'make a backup file
                    File.Copy(msDesktopFilePath, msDesktopFilePath & ".bak", True)

                    If bSaveInDevice = True Then
                        'delete the desktop data file since it is already saved in device
                        'goto startup mode
                        'this 'would to a reload when the program is opened to check device changes(live voice fix from smartphone)
                        File.Delete(msDesktopFilePath)
                    End If
                Catch ex As Exception
                    MsgBox("Error in saving a backup file!" & vbNewLine & ex.Message)
                End Try
            End If
        End If
        Me.Close()

    End Sub

    'Save the data file to the device
    Private Function SaveFileToDevice() As Boolean
        ' Checked first, so a disconnected device gives a clear message instead of a RAPI error.
        If m_rapi.Connected = False Then
            MsgBox("Your device was disconnected, can't save data to device now!")
            Return False
        End If

        If msDeviceFilePath.Trim = String.Empty Then
            MsgBox("Can't find the remote file to save!")
            Return False
        End If

        Try
            'make a backup file
            If mbDeviceFileExist Then
                m_rapi.CopyFileOnDevice(msDeviceFilePath, msDeviceFilePath + ".bak", True)
            End If

            ' With no local file nothing is copied and True is still returned, as happens when a
            ' close has already pushed and deleted it.
            If File.Exists(msDesktopFilePath) Then
                m_rapi.CopyFileToDevice(msDesktopFilePath, msDeviceFilePath, True)
            End If

            Return True
        Catch ex As Exception
            MsgBox("File couldn't be saved in to device! Here is the actual error message:" & vbNewLine & ex.Message)
            Return False
        End Try
    End Function

    'save the data file in to the device registry
    Private Sub tsBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnSave.Click, mnuSave.Click

        ' Failures are reported inside SaveFileToDevice, so only success needs a message here.
        If SaveFileToDevice() = True Then
            MsgBox("Data saved in to device!", False, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub mnuExitWithoutSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExitWithoutSave.Click
        If MsgBox("Are you sure you want to exit without saving the data in to your device?", True) = DialogResult.Yes Then
            ' The flag makes MainForm_FormClosing skip the push and keep the local file, which the
            ' next connect then offers to reuse.
            mbDontSaveInDevice = True
            Me.Close()
        End If

    End Sub

    'Add a record
    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                        Handles mnuAdd.Click, tsBtnAdd.Click, cMnuAdd.Click

        AddRecord("Add")
    End Sub

    'Edit a record
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                        Handles mnuEdit.Click, tsBtnEdit.Click, cMnuEdit.Click

        ' Edit needs a focused note to read its key from.
        If IsNothing(lvwNotes.FocusedItem) Then
            Exit Sub
        End If
        AddRecord("Edit")
    End Sub

    'Dulicate a record
    Private Sub mnuDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles mnuDuplicate.Click, cMnuDuplicate.Click
        If IsNothing(lvwNotes.FocusedItem) Then
            Exit Sub
        End If
        AddRecord("Duplicate")

    End Sub

    'Delete a record
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles mnuDelete.Click, tsBtnDelete.Click, cMnuDelete.Click
        If lvwNotes.Items.Count <= 0 Then
            MsgBox("Nothing to delete!")
            Exit Sub
        End If

        If lvwNotes.SelectedItems.Count <= 0 Then
            MsgBox("Select an item to delete!")
            Exit Sub
        End If

        If MsgBox("The selected notes will be deleted! Are you sure?", True) = DialogResult.Yes Then
            For Each thisItem As ListViewItem In lvwNotes.SelectedItems
                ' Delete is called with False for each key, and the file is written once by
                ' SaveFile after the loop; only notes whose delete returned True leave the list.
                If appData.Delete(thisItem.SubItems(1).Text, False) = True Then
                    thisItem.Remove()
                End If
            Next
            appData.SaveFile()
        End If

        ' Reselects the focused note, or else the first one, so Edit and Delete stay usable.
        If Me.lvwNotes.Items.Count > 0 Then
            If Not IsNothing(lvwNotes.FocusedItem) Then
                lvwNotes.FocusedItem.Selected = True
            Else
                lvwNotes.Items.Item(0).Selected = True
            End If
        End If

        EnableMenus()
    End Sub

    'Launch the category window
    Private Sub mnuCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCategories.Click
        OpenCategories()
    End Sub

    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        Dim FileName As String

        ' GetFileName returns an empty string on Cancel, which skips the import.
        FileName = GetFileName("import")

        If FileName.Trim <> String.Empty Then
            ImportFile(FileName)
        End If
    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        Dim FileName As String

        ' As with import, an empty name from a cancelled dialog skips the export.
        FileName = GetFileName("export")

        If FileName.Trim <> String.Empty Then
            ExportToFile(FileName)
        End If
    End Sub


#End Region


#Region "Record Add/ Edit"

    ''' <summary>
    ''' sType is "Add", "Edit" or "Duplicate". Edit and Duplicate prefill the dialog from the
    ''' focused note. Add and Duplicate store a new record through appData.Add and append a list
    ''' item, while Edit updates the row with the dialog's KeyValue and patches the focused item.
    ''' </summary>
    Private Sub AddRecord(ByVal sType As String)
        Dim EditForm As New NoteEdit
        Dim thisNewNote As Common.NotesRecord

        Dim iValue As Integer

        Dim NewItem As ListViewItem = Nothing

        Cursor.Current = Cursors.WaitCursor

        ' The dialog's combo has no "All" entry, only real categories followed by Undefined.
        PopulateCategory(EditForm.CboCategory, False)

        If sType = "Edit" Or sType = "Duplicate" Then
            If Not IsNothing(lvwNotes.FocusedItem) Then

                SetValues(EditForm)
            End If
        Else
            ' A new note starts in the filtered category when that is a real one (above 0). Under
            ' All or Undefined it starts on the first entry: the first category by name, or
            ' Undefined when there are none.
            If CboCategory.SelectedValue > 0 Then
                SelectCategory(EditForm.CboCategory, CboCategory.SelectedValue)
            Else
                EditForm.CboCategory.SelectedIndex = 0
            End If

            ' Normal matches the default importance image used when importance is null.
            EditForm.CboImportance.SelectedIndex = Common.Priority.Normal
        End If

        If sType = "Add" Or sType = "Duplicate" Then
            EditForm.Text = "Add"
        Else
            EditForm.Text = "Edit"
        End If

        ' Only a Yes result from the dialog saves anything.
        If EditForm.ShowDialog() = DialogResult.Yes Then
            thisNewNote = New Common.NotesRecord
            With thisNewNote
                With EditForm
                    thisNewNote.Title = .txtTitle.Text
                    thisNewNote.Desc = .txtDesc.Text
                    thisNewNote.Category = .CboCategory.SelectedValue
                    thisNewNote.Importance = .CboImportance.SelectedIndex
                    ' The timestamp is set to now on every save, edits included.
                    thisNewNote.DateAndTime = Date.Now
                End With
                If sType = "Add" Or sType = "Duplicate" Then
                    iValue = appData.Add(thisNewNote, True)
                    ' A result above 0 counts as added; AddListItem gets -1, so the image follows
                    ' the importance.
                    If iValue > 0 Then
                        AddListItem(thisNewNote, -1)
                    End If
                Else
                    .Id = EditForm.KeyValue
                    If appData.Edit(thisNewNote, True) = True Then

                        ' With a specific filter (anything but All, Undefined included), a note
                        ' moved to another category no longer matches, so it leaves the list. For
                        ' example, filter Work (3) and new category Home (5) removes it.
                        If CboCategory.SelectedValue <> 0 _
                          And CboCategory.SelectedValue <> thisNewNote.Category _
                          Then

                            lvwNotes.FocusedItem.Remove()

                        Else
                            NewItem = lvwNotes.FocusedItem

                            NewItem.Text = .Title
                            ' Written as the full date and time, unlike the short date
                            ' PopulateListView shows in this column.
                            NewItem.SubItems(2).Text = .DateAndTime
                            NewItem.SubItems(3).Text = .Desc
                            NewItem.ToolTipText = .Desc
                            NewItem.ImageIndex = .Importance
                        End If

                    End If

                End If
            End With
        End If

        EditForm.Close()
        ' Refreshes menu state for the changed or added item.
        EnableMenus()

        Cursor.Current = Cursors.Default

        lvwNotes.Focus()

    End Sub


    ''' <summary>
    ''' Fills the edit dialog from the focused note: the title from the list item, the rest from the
    ''' row found by the key in sub-item 1. When no row is found only the title is filled and
    ''' KeyValue is not set.
    ''' </summary>
    Private Sub SetValues(ByVal eForm As NoteEdit)
        Dim dr As DataRow

        If IsNothing(lvwNotes.FocusedItem) Then

            Exit Sub
        End If

        'get our selected row
        dr = appData.GetRow(Val(lvwNotes.FocusedItem.SubItems.Item(1).Text))

        eForm.txtTitle.Text = lvwNotes.FocusedItem.Text

        'show its values if it exists
        If Not IsNothing(dr) Then
            eForm.KeyValue = Val(lvwNotes.FocusedItem.SubItems.Item(1).Text)
            eForm.txtDesc.Text = dr.Item("desc")

            ' A null category or importance leaves that combo as it was.
            If Not IsDBNull(dr.Item("category")) Then
                SelectCategory(eForm.CboCategory, dr.Item("category"))
            End If

            If Not IsDBNull(dr.Item("importance")) Then
                eForm.CboImportance.SelectedIndex = dr.Item("importance")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds one item in the column order PopulateListView uses (title, key, date, description),
    ''' then moves selection and focus to it and scrolls it into view. A negative iImageIndex means
    ''' the image is taken from the note's importance.
    ''' </summary>
    Private Sub AddListItem(ByVal thisNoteRec As Common.NotesRecord, ByVal iImageIndex As Integer)
        Dim thisListItem As ListViewItem = Nothing

        thisListItem = lvwNotes.Items.Add(New ListViewItem(thisNoteRec.Title))

        thisListItem.SubItems.Add(thisNoteRec.Id)
        thisListItem.SubItems.Add(thisNoteRec.DateAndTime)

        thisListItem.SubItems.Add(thisNoteRec.Desc)

        thisListItem.ToolTipText = thisNoteRec.Desc

        If iImageIndex < 0 Then
            thisListItem.ImageIndex = thisNoteRec.Importance
        Else
            thisListItem.ImageIndex = iImageIndex
        End If

        ' Only the previously focused item is deselected; any other selected items stay selected.
        If Not IsNothing(lvwNotes.FocusedItem) Then
            lvwNotes.FocusedItem.Selected = False
        End If

        thisListItem.Selected = True

        ' The list may have been disabled because it was empty.
        If lvwNotes.Enabled = False Then
            lvwNotes.Enabled = True
        End If

        lvwNotes.EnsureVisible(thisListItem.Index)

        thisListItem.Focused = True
    End Sub

#End Region

    ''' <summary>
    ''' Delete needs a selection, Edit and Duplicate need a focused item, and Export needs notes
    ''' either in the list or in appData. The empty Catch means that when GetCount fails, for
    ''' example while appData is still Nothing, the export menu keeps its previous state.
    ''' </summary>
    Private Sub EnableMenus()
        Dim bValue As Boolean = False

        Dim iCount As Integer

        Try
            'Enable delete if any item is selected
            If lvwNotes.SelectedItems.Count > 0 Then
                bValue = True
            End If

            mnuDelete.Enabled = bValue

            tsBtnDelete.Enabled = bValue

            'Enable edit and dulicate if an item is focused
            If Not IsNothing(lvwNotes.FocusedItem) Then
                bValue = True
            Else
                bValue = False
            End If

            mnuDuplicate.Enabled = bValue

            mnuEdit.Enabled = bValue

            tsBtnEdit.Enabled = bValue

            iCount = appData.GetCount()

            'enable export if there are items to export
            If lvwNotes.Items.Count > 0 Or iCount > 0 Then
                bValue = True
            Else
                bValue = False
            End If

            mnuExport.Enabled = bValue

        Catch ex As Exception
        End Try
    End Sub

    Private Sub lvwNotes_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwNotes.ColumnClick

        ' Clicking the sorted column again flips the order; a new column starts ascending.
        If miSortColumn = e.Column Then
            miSortOrder = IIf(miSortOrder = Windows.Forms.SortOrder.Ascending, Windows.Forms.SortOrder.Descending, Windows.Forms.SortOrder.Ascending)
        Else
            miSortOrder = Windows.Forms.SortOrder.Ascending
        End If

        ' The arrow image is cleared from the old column before the clicked column gets image 3
        ' for ascending or 4 for descending.
        lvwNotes.Columns.Item(miSortColumn).ImageIndex = -1

        If miSortOrder = Windows.Forms.SortOrder.Ascending Then
            lvwNotes.Columns.Item(e.Column).ImageIndex = 3

        Else
            lvwNotes.Columns.Item(e.Column).ImageIndex = 4

        End If

        miSortColumn = e.Column

        ' Assigning a new comparer re-sorts the items at once.
        lvwNotes.ListViewItemSorter = New Common.ListViewItemComparer(e.Column, miSortOrder)


    End Sub

    'Edit a record when the item is double clicked
    Private Sub lvwNotes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwNotes.DoubleClick
        If IsNothing(lvwNotes.FocusedItem) Then Exit Sub

        AddRecord("Edit")
    End Sub

    'enable/disable the menus according to the items in the folder
    Private Sub lvwNotes_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwNotes.ItemSelectionChanged

        ' Only a newly selected item refreshes the menus; a deselection alone does not.
        If e.IsSelected = True Then
            EnableMenus()
        End If

    End Sub

    'Context menu opening
    Private Sub QuickNotesContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles QuickNotesContextMenu.Opening
        ' Context items copy the state of their toolbar or menu twins; Change Category follows
        ' Delete, so it needs a selection.
        cMnuAdd.Enabled = tsBtnAdd.Enabled
        cMnuEdit.Enabled = tsBtnEdit.Enabled
        cMnuDelete.Enabled = tsBtnDelete.Enabled
        cMnuDuplicate.Enabled = mnuDuplicate.Enabled
        cMnuChangeCategory.Enabled = tsBtnDelete.Enabled
    End Sub

#Region "Import and Export"


    'Export the data to CSV File
    Private Sub ExportToFile(ByVal sFilePath As String)

        'Export file version History
        'Vesion 1 to 2:
        'Added:
        '   - Importance field in the file output. 
        '   - Priority text added after each record

        Dim ds As DataSet
        Dim sValue As String
        Dim iNdx As Integer

        ' An existing file is never overwritten.
        If File.Exists(sFilePath) = True Then
            MsgBox("File already exists! Please try with a different name!")
            Exit Sub
        End If

        ds = appData.DataSet

        If ds.Tables.Count = 0 Then
            MsgBox("No data available to export!")
            Exit Sub
        End If

        Dim oProgress As Progress

        oProgress = New Progress

        oProgress.LblMessage.Text = "Exporting records to " & sFilePath
        oProgress.Text = "Export Progress"
        oProgress.LblResult.Text = ""

        oProgress.Show()

        Dim thisstreamWriter As StreamWriter = Nothing
        Try
            'Open the export file
            thisstreamWriter = New StreamWriter(sFilePath)

            ' Each row becomes one line with five quoted, comma-separated fields: title,
            ' description, date, category name, priority text. Null fields are written as an empty
            ' pair of quotes, so a row titled Call with description Trip and nothing else gives
            ' "Call","Trip","","","".
            For Each dr As DataRow In ds.Tables(TableName).Rows
                ' Cancel stops before the next row; rows already written stay in the file and are
                ' counted in the result.
                If oProgress.CancelClicked Then
                    Exit For
                End If

                sValue = String.Empty

                If Not IsDBNull(dr.Item("title")) Then
                    sValue = ControlChars.Quote & dr.Item("title") & ControlChars.Quote
                Else
                    sValue = ControlChars.Quote + ControlChars.Quote
                End If
                sValue = sValue + ","

                If Not IsDBNull(dr.Item("desc")) Then
                    sValue += ControlChars.Quote & dr.Item("desc") & ControlChars.Quote
                Else
                    sValue += ControlChars.Quote + ControlChars.Quote
                End If
                sValue += ","

                If Not IsDBNull(dr.Item("datetime")) Then
                    sValue += ControlChars.Quote & dr.Item("datetime") & ControlChars.Quote
                Else
                    sValue += ControlChars.Quote + ControlChars.Quote
                End If
                sValue += ","

                If Not IsDBNull(dr.Item("category")) Then
                    ' Category ids are written as names, and an id with no matching row is written
                    ' as Undefined; ImportFile maps the names back with GetCategoryId.
                    sValue += ControlChars.Quote & GetCategoryName(dr.Item("category")) & ControlChars.Quote
                Else
                    sValue += ControlChars.Quote + ControlChars.Quote
                End If
                sValue += ","

                If Not IsDBNull(dr.Item("importance")) Then
                    sValue += ControlChars.Quote + Common.GetPriority(dr.Item("importance")) + ControlChars.Quote
                Else
                    sValue += ControlChars.Quote + ControlChars.Quote
                End If

                thisstreamWriter.WriteLine(sValue)

                iNdx += 1

                ' Percent done: after 3 of 12 rows, 3 / 12 * 100 = 25.
                oProgress.ProgressBar1.Value = CInt(iNdx / ds.Tables(TableName).Rows.Count * 100)

                ' Lets the progress form repaint and its Cancel button be clicked between rows.
                Application.DoEvents()
            Next

            thisstreamWriter.Close()

            oProgress.LblResult.Text = iNdx & " records exported sucessfully!"

            MsgBox(iNdx & " record(s) exported to '" & sFilePath & "' successfully.", False, MessageBoxIcon.Information)

        Catch ex As Exception
            MsgBox("Error in exporting data:" + ex.Message)

        Finally
            ' Also closes the writer on the error path; closing an already closed StreamWriter
            ' does nothing.
            If Not IsNothing(thisstreamWriter) Then thisstreamWriter.Close()
            oProgress.Close()
        End Try

    End Sub

    'Import from the file 
    Public Function GetCategoryId(ByVal sName As String)
        ' Returns -1, the Undefined value, for a null or blank name or one with no category row;
        ' otherwise it returns the id of the first row with exactly that name.
        If IsNothing(sName) Then
            Return -1
        End If

        If sName.Trim = String.Empty Then
            Return -1
        End If

        Dim drRows() As DataRow
        Dim iId As Integer = -1

        ' Single quotes are doubled for the Select expression, so Kid's becomes name='Kid''s'.
        drRows = appData.DataSet.Tables(CatTable).Select("name='" + sName.Replace("'", "''") + "'")

        If Not IsNothing(drRows) Then
            If drRows.Length > 0 Then
                If Not IsDBNull(drRows(0).Item("id")) Then
                    iId = drRows(0).Item("id")
                End If
            End If
        End If

        Return iId
    End Function

    'Import from the file 
    Public Function GetCategoryName(ByVal id As Integer)
        ' Looks the id up in the category table through appData.GetRow and falls back to
        ' "Undefined" when no row or no name is found, so a missing category still gets a name.
        Dim cName As String = "Undefined"

        Dim drRow As DataRow

        drRow = appData.GetRow(CatTable, id)

        If Not IsNothing(drRow) Then
            If Not IsDBNull(drRow.Item("name")) Then
                cName = drRow.Item("name")
            End If

        End If

        Return cName
    End Function

    'Import from the file 
    Private Sub ImportFile(ByVal sFilePath As String)
        ' Reads a CSV file in the layout ExportToFile writes and adds each record through
        ' appData.Add, then saves once and refills the list. A record may span several lines;
        ' lines are buffered in sOldLine until one completes the record.
        Dim sLine As String
        Dim sOldLine As String
        ' Starts at 1, so the number of added notes is iCntr - 1.
        Dim iCntr As Integer = 1
        Dim sArr() As String
        Dim ret As Integer
        Dim iNdx As Integer
        Dim objVal As Object
        Dim thisImportItem As Common.NotesRecord

        ' A missing file returns silently.
        If File.Exists(sFilePath) = False Then
            Exit Sub
        End If

        Dim oProgress As Progress

        oProgress = New Progress

        oProgress.LblMessage.Text = "Importing records from " & sFilePath
        oProgress.Text = "Import Progress"
        oProgress.LblResult.Text = ""

        oProgress.Show()

        Dim thisstreamreader As StreamReader = Nothing
        Try
            'Open the import file
            thisstreamreader = New StreamReader(sFilePath)

            sOldLine = ""

            'Read the file till the end
            Do
                If oProgress.CancelClicked Then
                    Exit Do
                End If

                sLine = thisstreamreader.ReadLine

                If Not sLine Is Nothing Then
                    ' A line continues the pending record when it opens a quote without closing
                    ' it, or when it neither starts nor ends with a quote while a record is
                    ' pending. For example, "Call","first part is buffered with a CRLF, then
                    ' rest","","Work","" ends with a quote and completes the record, so the
                    ' description keeps both lines.
                    If (sLine.StartsWith(ControlChars.Quote) And Not sLine.EndsWith(ControlChars.Quote)) _
                       Or (Not sLine.StartsWith(ControlChars.Quote) And Not sLine.EndsWith(ControlChars.Quote) _
                           And sOldLine <> String.Empty) Then

                        sOldLine = sOldLine + sLine + Chr(13) + Chr(10)
                    Else
                        sOldLine = sOldLine + sLine
                        ' Defaults for fields missing from the line: id 0, empty title and
                        ' description, category -1 (Undefined), the current time and Normal
                        ' priority.
                        thisImportItem = New Common.NotesRecord(0, "", "", -1, DateAndTime.Now(), Common.Priority.Normal)

                        ' Fields are matched by position, in the same order ExportToFile writes
                        ' them: title, desc, datetime, category name, priority text. A quoted
                        ' record is split only between its quoted fields, so commas inside stay.
                        sArr = Split(sOldLine, IIf(sOldLine.StartsWith(ControlChars.Quote), ControlChars.Quote & "," & ControlChars.Quote, ","))

                        Try
                            For iNdx = 0 To sArr.Length - 1

                                ' All quote characters are stripped and the value trimmed, so
                                ' quotes inside a field are not kept.
                                objVal = sArr(iNdx).Replace(ControlChars.Quote, "").Trim()

                                Select Case iNdx
                                    Case 0 'title
                                        thisImportItem.Title = objVal
                                    Case 1 'desc
                                        thisImportItem.Desc = objVal
                                    Case 2 'date
                                        ' An unparsable date keeps the default of now.
                                        If IsDate(objVal) Then
                                            thisImportItem.DateAndTime = objVal
                                        End If
                                    Case 3 'category
                                        ' Names not found in the category table map to -1, so such
                                        ' notes land under Undefined.
                                        thisImportItem.Category = GetCategoryId(objVal)
                                    Case 4 'importance
                                        thisImportItem.Importance = Common.GetPriorityValue(objVal)
                                    Case Else
                                        'skip the rest
                                End Select

                            Next

                            ' Added with the False argument; SaveFile is called once after the
                            ' whole loop.
                            ret = appData.Add(thisImportItem, False)

                            ' Only a positive result counts; the empty Catch below skips a record
                            ' that throws and moves on to the next.
                            If ret > 0 Then
                                iCntr = iCntr + 1
                            End If

                        Catch ex As Exception

                        End Try

                        ' Cleared so the next record starts fresh.
                        sOldLine = ""

                        ' The record count is not known in advance, so the bar steps by 10 and
                        ' wraps to 0 once it reaches Maximum.
                        With oProgress.ProgressBar1
                            If .Value >= .Maximum Then
                                .Value = 0
                            Else
                                .Value = .Value + 10
                            End If
                        End With

                        Application.DoEvents()  ' Let the screen refresh
                    End If
                End If
            Loop Until sLine Is Nothing

            thisstreamreader.Close()

            ' After the loop the bar is shown full, the imported notes are saved, and the list is
            ' refilled from memory with the current filter.
            oProgress.ProgressBar1.Value = oProgress.ProgressBar1.Maximum
            oProgress.LblResult.Text = (iCntr - 1) & " records imported successfully!"
            oProgress.LblMessage.Text = "Populating the new records now...."

            'save the new entries
            appData.SaveFile()

            PopulateListView(False)

            oProgress.LblMessage.Text = "New records populated in the list!"

            MsgBox(iCntr - 1 & " record(s) imported successfully!", False, MessageBoxIcon.Information)

        Catch ex As IOException
            ' File access errors get their own message; any other error falls to the general
            ' handler.
            MsgBox("Error in opening/reading the file! Please make sure the file is not corrupt!" & ex.Message)

        Catch ex As Exception
            MsgBox("Error in importing the CSV file! " & ex.Message)

        Finally
            If Not IsNothing(thisstreamreader) Then thisstreamreader.Close()
            oProgress.Close()
        End Try

    End Sub

    Private Function GetFileName(ByVal sType As String) As String
        ' Declared as Object, so the same late-bound property settings below work for both
        ' OpenFileDialog and SaveFileDialog.
        Dim dialog As Object

        If sType = "import" Then
            dialog = New OpenFileDialog
            dialog.Title = "Choose a file to Import..."
        Else
            dialog = New SaveFileDialog
            dialog.Title = "Enter a file name to Export..."
        End If

        dialog.AddExtension = True

        'Note:There is a "|"(pipe) character before *.* (without the quotes)
        dialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
        dialog.FilterIndex = 1
        dialog.RestoreDirectory = True
        Dim sPath As String
        ' Both dialogs start in the user's application data folder, with a trailing backslash
        ' added when missing.
        sPath = System.Windows.Forms.Application.UserAppDataPath
        If Not sPath.EndsWith("\") Then
            sPath = sPath & "\"
        End If

        dialog.InitialDirectory = sPath

        ' Cancel returns an empty string, which both menu handlers treat as nothing to do.
        If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Return dialog.FileName
        Else
            Return String.Empty
        End If

    End Function

#End Region

    ''Open the Category dialog
    Private Sub OpenCategories()
        ' Lets the category dialog edit appData's categories directly. After OK with changes, the
        ' filter combo is rebuilt and the previous choice restored, falling back to the first
        ' entry when that category is gone; rebuilding clears the selection, so the restore fires
        ' the list refresh.
        Dim iValue As Integer = 0
        Dim cDialog As New Categories

        cDialog.CategoryData = appData

        If cDialog.ShowDialog() = DialogResult.OK Then

            If cDialog.CategoryChanged = True Then
                If CboCategory.SelectedIndex <> -1 Then
                    iValue = Convert.ToInt32(CboCategory.SelectedValue)
                End If

                PopulateCategory(CboCategory, True)
                ' A value of -2 is treated as 0, the All entry.
                If iValue = -2 Then
                    iValue = 0
                End If
                SelectCategory(CboCategory, iValue)
                If CboCategory.SelectedIndex < 0 Then

                    If CboCategory.Items.Count > 0 Then
                        CboCategory.SelectedIndex = 0
                    End If

                End If
            End If

        End If

        cDialog.Close()

        lvwNotes.Focus()

    End Sub

    Private Sub CmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        OpenCategories()
    End Sub

    ''' <summary>
    ''' Moves the selected notes to a category chosen in a dialog and saves once.
    ''' </summary>
    Private Sub cMnuChangeCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMnuChangeCategory.Click

        If lvwNotes.Items.Count <= 0 Then
            MsgBox("Nothing selected to change category!")
            Exit Sub
        End If

        If lvwNotes.SelectedItems.Count <= 0 Then
            MsgBox("Select an item to change category!")
            Exit Sub
        End If

        Dim selCategory As New SelectCategory

        ' The dialog lists real categories and Undefined, without All, and preselects the current
        ' filter.
        PopulateCategory(selCategory.CboCategory, False)
        selCategory.SelectedCategory = CboCategory.SelectedValue
        If selCategory.ShowDialog() = DialogResult.OK Then
            ' Nothing happens when the chosen category equals the current filter or is 0. Notes
            ' leave the list only under a specific filter: with filter Work (3) and target Home
            ' (5) each moved note disappears, while under All (0) they stay.
            If CboCategory.SelectedValue <> selCategory.SelectedCategory And selCategory.SelectedCategory <> 0 Then
                For Each thisItem As ListViewItem In lvwNotes.SelectedItems
                    If appData.ChangeCategory(thisItem.SubItems(1).Text, selCategory.SelectedCategory, False) = True Then
                        If CboCategory.SelectedValue <> 0 Then
                            thisItem.Remove()
                        End If
                    End If
                Next
                ' One SaveFile covers all moved notes.
                appData.SaveFile()

                If Me.lvwNotes.Items.Count > 0 Then
                    If Not IsNothing(lvwNotes.FocusedItem) Then
                        lvwNotes.FocusedItem.Selected = True
                    Else
                        lvwNotes.Items.Item(0).Selected = True
                    End If
                End If

                EnableMenus()
            End If
        End If

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' Shown modeless, so the main form stays usable.
        With New AboutBox
            .Show()
        End With
    End Sub


    Private Sub mnuContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContents.Click
        Try
            ' Opens the help page by its file association, with the path taken relative to the
            ' working directory.
            System.Diagnostics.Process.Start("help_qnotecompanion.html")
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono finds the desktop's opener for a document but does not run it, so it is run here.
            System.Diagnostics.Process.Start("xdg-open", "help_qnotecompanion.html")
        End Try
    End Sub
End Class
