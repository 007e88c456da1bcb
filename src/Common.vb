Imports System.Runtime.InteropServices


Module Common
    Public AppName As String = "QuickNotes Companion"  'desktop application name
    Public AppNameSmartPhone As String = "QuickNotes"
    ''' <summary>
    ''' The version parts come from the running assembly when the module is first used, and they are
    ''' stored as strings.
    ''' </summary>
    Public AppMajorVer As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major
    Public AppMinorVer As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor
    Public AppPath As String = Application.StartupPath
    Public SupportEmail As String = "support@mail.example"
    Public xsdApplicationData As String = AppPath + "\MyNotes.xsd"
    ''' <summary>
    ''' The name carries no folder, unlike the schema path above, which is built from the startup
    ''' folder.
    ''' </summary>
    Public xmlApplicationData As String = "MyNotes.xml" 'data file
    Public Const TRIAL_VERSION As Boolean = False
    ''' <summary>
    ''' RegisterKey and ValidateKey both compare a key's Decrypt result against this text, so
    ''' changing it makes every key issued earlier invalid.
    ''' </summary>
    Public Const CLicenseKey As String = "note"
    ''' <summary>
    ''' This is the trial length in days. ValidateKey returns it on first run and measures expiry
    ''' against it.
    ''' </summary>
    Public Const CTrialPeriod = 30
    ''' <summary>
    ''' The key path is built from AppName when the module starts, so renaming the application moves
    ''' the license entry, and ValidateKey would then treat the install as a first run.
    ''' </summary>
    Public RegSettingsPath As String = "Software\WeltaDor\" + AppName + "\Settings" 'registry key for local desktop application
    Public DevRegSettingsPath As String = "Software\WeltaDor\" + AppNameSmartPhone + "\Settings" 'registry key for smartphone and windows ce application
    Public Const C_SMSKeyword = "[quicknote]"
    Public Const C_RuleName As String = "WeltaDor.QuickNotes"
    Public TableName As String = "ApplicationData"
    Public CatTable As String = "Categories"
    ''' <summary>
    ''' Values start at 1 so that GetFileType can pass them straight to Choose, which is 1-based.
    ''' </summary>
    Public Enum FileType
        CSV = 1
        Xml = 2
    End Enum

    Public Enum DialogType
        Open = 1
        Save = 2
        Import = 3
        Export = 4
    End Enum

    Public Enum SortType
        Asc = 1
        Desc = 2
    End Enum

    Public Enum ShowType
        All = 0
        Active = 1
        Completed = 2
    End Enum

    ''' <summary>
    ''' Unlike the other enums, this one starts at 0, so GetPriority has to add 1 before calling
    ''' Choose.
    ''' </summary>
    Public Enum Priority
        Low = 0
        Normal = 1
        High = 2
    End Enum

    Public Enum FontSize
        Small = 1
        Medium = 2
        Large = 3
    End Enum

    ''' <summary>
    ''' This is a plain value type. Copies are independent, so changing a record taken from a
    ''' collection does not update the stored one.
    ''' </summary>
    Public Structure NotesRecord
        Public Id As Integer
        Public Title, Desc As String
        Public Category As Integer
        Public DateAndTime As Date
        Public Importance As Integer

        Public Sub New(ByVal iId As Integer, ByVal sTitle As String, ByVal sDesc As String, ByVal iCat As Integer, ByVal dDateTime As Date, ByVal iImportance As Integer)
            Id = iId
            Title = sTitle
            Desc = sDesc
            Category = iCat
            DateAndTime = dDateTime
            Importance = iImportance
        End Sub
    End Structure

    ''' <summary>
    ''' The result is the name between the last backslash and the last dot, for example
    ''' "C:\Data\notes.xml" gives index1 8 and index2 13, so it returns "notes". If there is no dot
    ''' after the last backslash, as in "C:\my.dir\file", the whole input comes back unchanged, path
    ''' included.
    ''' </summary>
    Public Function ExtractFileName(ByVal sFileName As String) As String
        Dim index1, index2 As Integer
        index1 = sFileName.LastIndexOf("\") + 1
        index2 = sFileName.LastIndexOf(".")
        If index2 > index1 Then
            Return sFileName.Substring(index1, index2 - index1)
        Else
            Return sFileName
        End If
    End Function

    Public Function GetDialogType(ByVal iDialogType As DialogType) As String
        ' Choose returns the argument at the given 1-based position and returns Nothing when the
        ' value is out of range, for example 0 or 5.
        Return Choose(iDialogType, "Open", "Save", "Import", "Export")
    End Function

    Public Function GetFileType(ByVal iFileType As FileType) As String
        Return Choose(iFileType, "CSV", "XML")
    End Function

    Public Function GetFontSize(ByVal iFontSize As FontSize) As String
        Return Choose(iFontSize, "Small", "Medium", "Large")
    End Function

    Public Function GetSortType(ByVal iSort As SortType) As String
        Return Choose(iSort, "Asc", "Desc")
    End Function

    Public Function GetPriority(ByVal iPriority As Priority) As String
        ' The 1 is added because Priority starts at 0. For example, High (2) selects the third
        ' string, "High".
        Return Choose(iPriority + 1, "Low", "Normal", "High")
    End Function

    ''' <summary>
    ''' The match ignores case but does not trim, so " high" falls through to Normal. Nothing, blank
    ''' and any unrecognised text also give Normal. Both "medium" and "normal" are accepted for the
    ''' middle level.
    ''' </summary>
    Public Function GetPriorityValue(ByVal sPriority As String) As Priority
        If IsNothing(sPriority) Then
            Return Priority.Normal
        End If

        If sPriority.Trim = String.Empty Then
            Return Priority.Normal
        End If

        Dim str As String = sPriority.ToLower
        If str = "low" Then
            Return Priority.Low
        End If

        If str = "medium" OrElse str = "normal" Then
            Return Priority.Normal
        End If

        If str = "high" Then
            Return Priority.High
        End If
        Return Priority.Normal
    End Function

    ''' <summary>
    ''' The constructor takes the value first and the name second. ToString returns the name, so a
    ''' list control that shows items through ToString displays the name while ItemValue carries the
    ''' data.
    ''' </summary>
    Class ComboItem
        Private sItemName, sItemValue As String

        Public Sub New(ByVal strItemValue As String, ByVal strItemName As String)
            sItemName = strItemName
            sItemValue = strItemValue
        End Sub

        Public ReadOnly Property ItemName() As String
            Get
                Return sItemName
            End Get
        End Property

        Public ReadOnly Property ItemValue() As String
            Get
                Return sItemValue
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return sItemName
        End Function
    End Class

    ' Implements the manual sorting of items by columns.
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Dim iSortOrder As SortOrder = SortOrder.Ascending

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Sub New(ByVal column As Integer, ByVal sOrder As SortOrder)
            col = column
            iSortOrder = sOrder
        End Sub

        ''' <summary>
        ''' Both sub-item texts must be numeric for a numeric comparison. Otherwise they are
        ''' compared as strings, so "10" sorts after "9" numerically but before it as text.
        ''' Descending order is produced by swapping the operands, and equal values return 0 in
        ''' either order. The column index must exist on both items.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            'If the column contains numeric values perform a numeric comparison otherwise do a string comparison.
            If IsNumeric(CType(x, ListViewItem).SubItems(col).Text) AndAlso IsNumeric(CType(y, ListViewItem).SubItems(col).Text) Then
                Dim value1 As Double = CType(x, ListViewItem).SubItems(col).Text
                Dim value2 As Double = CType(y, ListViewItem).SubItems(col).Text
                If value1 = value2 Then
                    Return 0
                ElseIf iSortOrder = SortOrder.Ascending Then
                    Return IIf(value1 < value2, -1, 1)
                Else
                    Return IIf(value2 < value1, -1, 1)
                End If
            Else
                If iSortOrder = SortOrder.Ascending Then
                    Return [String].Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
                Else
                    Return [String].Compare(CType(y, ListViewItem).SubItems(col).Text, CType(x, ListViewItem).SubItems(col).Text)
                End If
            End If
        End Function

        Public Property SortOrder() As SortOrder
            Get
                Return iSortOrder
            End Get
            Set(ByVal Value As SortOrder)
                iSortOrder = Value
            End Set
        End Property

        Public Property Column() As Integer
            Get
                Return col
            End Get
            Set(ByVal Value As Integer)
                col = Value
            End Set
        End Property

    End Class

#Region "Encryption & Decryption"
    ''' <summary>
    ''' Each character gets a random digit 0 to 9. That digit is added to the character code, the
    ''' sum is padded to three digits, and the digit is appended. For example, code 65 with digit 3
    ''' gives "0683", which is 683, or hex "2AB". Because of the random digit, the same input
    ''' encrypts differently each time. Codes from 26 to 255 always give exactly three hex digits.
    ''' Any exception ends the loop and returns what was built so far.
    ''' </summary>
    Public Function Encrypt(ByVal sGivenStr As String) As String
        Dim x As Integer
        Dim xNum As Integer
        Dim sConvert As String
        Dim sTemp As String = ""

        Try
            For x = 1 To Len(sGivenStr)
                xNum = Int(Rnd() * 10)
                sConvert = Format(Asc(Mid(sGivenStr, x, 1)) + xNum, "000") & xNum
                sTemp = sTemp & Hex(CInt(sConvert))
            Next
        Catch ex As Exception

        End Try
        Return sTemp
    End Function

    ''' <summary>
    ''' The input is read in fixed groups of three hex digits, matching Encrypt. For example, "2AB"
    ''' is 683. The last decimal digit, 3, is the added offset, and 68 minus 3 gives back code 65.
    ''' Groups that decode above 255 are dropped, and an exception stops decoding but keeps the
    ''' characters already recovered.
    ''' </summary>
    Public Function Decrypt(ByVal sGivenStr As String) As String
        Dim i As Integer
        Dim x As Integer
        Dim xnum As Integer
        Dim xnum1 As Integer
        Dim slen As Integer = 3
        Dim sTemp = ""
        Dim sTemp1 = ""

        Try
            For x = 1 To Len(sGivenStr) Step slen
                sTemp1 = Mid(sGivenStr, x, slen)
                If sTemp1 <> "" Then
                    xnum1 = CInt("&H" & sTemp1)
                    xnum = CInt(Right(xnum1.ToString, 1))
                    i = CInt(Left(xnum1.ToString, Len(xnum1.ToString) - 1)) - xnum
                    If i <= 255 Then
                        sTemp = sTemp & Chr(i)
                    End If
                End If
            Next
        Catch e As Exception

        End Try
        Return sTemp
    End Function


    ''' <summary>
    ''' The key is accepted only if its decrypted form equals CLicenseKey. It is then stored
    ''' encrypted under "Options", the same value that ValidateKey reads. The success message
    ''' appears only when RegistrySetValue reports True. The MsgBox calls here use this module's
    ''' overload, which shows an OK box.
    ''' </summary>
    Public Function RegisterKey(ByVal sKey As String)
        Dim res As Boolean = False
        Dim hKey As Integer
        If sKey.Trim = "" Then
            MsgBox("Please enter a valid key!", False)
        Else
            If Decrypt(sKey) = CLicenseKey Then
                Try
                    hKey = RegEdit.RegistryOpenKey(RegSettingsPath)
                    Dim iResult As Object = RegEdit.RegistrySetValue(hKey, "Options", sKey)
                    If iResult Then
                        MsgBox("Congratulations! Registration is successful. Thank you for your support and enjoy this application! Please save this key, you will need it if you reinstall the application!", False)
                    End If
                Catch ex As Exception
                    MsgBox("Sorry for the inconvenience! There is an error when registering the license key! Please report this to developer at " + SupportEmail + "!" + ControlChars.NewLine + ex.Message, False)
                Finally
                    Dim iResult As Object = RegEdit.RegistryCloseKey(hKey)
                End Try
                ' The result becomes True as soon as the key matches, whether or not the registry
                ' write succeeded.
                res = True
            Else
                MsgBox("Please enter a valid key!", False)
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' The possible results are "Valid", "Expired", "NotValid", the number of trial days left as
    ''' text, or an empty string if an exception occurs. On first run the "Options" value is empty,
    ''' so the current date is stored encrypted and the full trial period is returned.
    ''' </summary>
    Public Function ValidateKey() As String
        Dim res As String = ""
        Dim sResult As String = ""
        Dim hKey As Integer
        Try
            hKey = RegEdit.RegistryOpenKey(RegSettingsPath)
            sResult = RegEdit.RegistryGetValue(hKey, "Options")
            If sResult = "" Then
                Dim IR As Boolean
                IR = RegEdit.RegistrySetValue(hKey, "Options", Encrypt(FormatDateTime(Date.Now.Date, DateFormat.ShortDate)))
                res = CTrialPeriod.ToString
            Else
                Dim vDecrypt As Object = Decrypt(sResult)
                If vDecrypt = CLicenseKey Then
                    res = "Valid"
                ElseIf IsDate(vDecrypt) Then
                    ' This counts days since the stored date. For example, a date 10 days ago
                    ' gives 30 - 10 = 20 days left, and 30 days ago gives 0, which counts as
                    ' expired.
                    Dim iDateDiff As Long = CTrialPeriod - DateDiff(DateInterval.Day, CType(vDecrypt, Date), Now.Date)
                    ' A stored date later than today makes the day difference negative and pushes
                    ' the result above CTrialPeriod, so that case is also reported as expired.
                    If iDateDiff <= 0 Or iDateDiff > CTrialPeriod Then
                        res = "Expired"
                    Else
                        res = iDateDiff.ToString
                    End If
                Else
                    res = "NotValid"
                End If
            End If
        Catch ex As Exception
            MsgBox("Sorry for the inconvenience! There is an error when validating the license key! Please report this to developer at " + SupportEmail + "!" + ControlChars.NewLine + ex.Message, False)
        Finally
            Dim IR As Boolean
            IR = RegEdit.RegistryCloseKey(hKey)
        End Try
        Return res
    End Function

#End Region

#Region "Native Code"

    ''' <summary>
    ''' LocalAlloc with this flag zero-fills the block, and ExecuteApp relies on that for the
    ''' string's terminating null.
    ''' </summary>
    Private Const LMEM_ZEROINIT = &H40
    Private Const SEE_MASK_INVOKEIDLIST = 12
    Private Const SEE_MASK_FLAG_NO_UI = &H400
    Private Const EM_SETINPUTMODE = 222
    Private Const EIM_NUMBERS = 2
    Private Const EIM_TEXT = 3

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SHELLEXECUTEINFO
        Public cbSize As UInt32
        Public fMask As UInt32
        Public hwnd As IntPtr
        Public lpVerb As IntPtr
        Public lpFile As IntPtr
        Public lpParameters As IntPtr
        Public lpDirectory As IntPtr
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As IntPtr
        Public hkeyClass As IntPtr
        Public dwHotKey As UInt32
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Structure

    ''' <summary>
    ''' These calls bind to coredll.dll, the Windows CE system library.
    ''' </summary>
    Public Declare Function ShellExecuteEx Lib "coredll.dll" (ByRef ex As SHELLEXECUTEINFO) As Integer

    Public Declare Function LocalAlloc Lib "coredll.dll" (ByVal flags As Integer, ByVal size As Integer) As IntPtr

    Public Declare Sub LocalFree Lib "coredll.dll" (ByVal ptr As IntPtr)

    ''' <summary>
    ''' The path is copied as UTF-16 into native memory, and that memory's pointer becomes lpFile.
    ''' ShellExecuteEx is then called with no verb and no flags, which opens the file with its
    ''' default action.
    ''' </summary>
    Public Sub ExecuteApp(ByVal sAppPath As String)
        Dim str As String = sAppPath
        ' The size is two bytes per character plus two for the null. For example, a 10-character
        ' path needs 22 bytes, 20 of them are copied, and the last 2 stay zero.
        Dim size As Integer = (str.Length * 2) + 2

        Dim mem As IntPtr = LocalAlloc(LMEM_ZEROINIT, size)
        Dim psi As SHELLEXECUTEINFO = New SHELLEXECUTEINFO
        Try
            Marshal.Copy(System.Text.Encoding.Unicode.GetBytes(str), 0, mem, (size - 2))
            ' The value 60 is the structure's 15 fields at 4 bytes each, which matches 32-bit
            ' pointers.
            psi.cbSize = Convert.ToUInt32(60)
            psi.dwHotKey = Convert.ToUInt32(0)
            psi.fMask = Convert.ToUInt32(0)
            psi.hIcon = IntPtr.Zero
            psi.hInstApp = IntPtr.Zero
            psi.hProcess = IntPtr.Zero
            psi.lpClass = IntPtr.Zero
            psi.lpDirectory = IntPtr.Zero
            psi.lpIDList = IntPtr.Zero
            psi.lpParameters = IntPtr.Zero
            psi.lpVerb = IntPtr.Zero
            psi.nShow = 0
            psi.lpFile = mem

            ShellExecuteEx(psi)
            LocalFree(mem)
        Catch ex As Exception
            MsgBox(ex.Message, False)
        End Try
    End Sub
#End Region

#Region "Text & Number Mode"
    Private Declare Function SendMessage Lib "coredll.dll" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Declare Function GetFocus Lib "coredll.dll" () As Integer

    ''' <summary>
    ''' The input-mode message goes to whichever window currently has focus, so the target edit box
    ''' must be focused before the call. It returns -1 if the native call throws.
    ''' </summary>
    Public Function SetTextMode() As Integer
        Dim iResult As Integer
        Try
            Dim hWnd As Integer
            hWnd = GetFocus()
            iResult = SendMessage(hWnd, EM_SETINPUTMODE, 0, EIM_TEXT)
        Catch ex As Exception
            MsgBox("Could not set text mode!", False)
            iResult = -1
        End Try
        Return iResult
    End Function

    Public Function SetNumberMode() As Integer
        Dim iResult As Integer
        Try
            Dim hWnd As Integer
            hWnd = GetFocus()
            iResult = SendMessage(hWnd, EM_SETINPUTMODE, 0, EIM_NUMBERS)
        Catch ex As Exception
            MsgBox("Could not set number mode!", False)
            iResult = -1
        End Try
        Return iResult
    End Function

#End Region

#Region "MessageBox"
    ''' <summary>
    ''' This module's MsgBox overloads take precedence over the Visual Basic MsgBox for calls made
    ''' inside the module. When feedback is requested, the box shows Yes and No with a question
    ''' icon, and iIcon is ignored. Otherwise it shows a single OK button with iIcon. The caption is
    ''' always AppName.
    ''' </summary>
    Public Function MsgBox(ByVal sMessage As String, ByVal bNeedFeedback As Boolean, ByVal bFirstButtonAsDefault As Boolean, ByVal iIcon As MessageBoxIcon) As DialogResult
        If bNeedFeedback Then
            Return MessageBox.Show(sMessage, AppName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(IIf(bFirstButtonAsDefault, MessageBoxDefaultButton.Button1, MessageBoxDefaultButton.Button2), MessageBoxDefaultButton))
        Else
            Return MessageBox.Show(sMessage, AppName, MessageBoxButtons.OK, iIcon, MessageBoxDefaultButton.Button1)
        End If
    End Function

    ''' <summary>
    ''' The shorter overloads all fall back to an exclamation icon. Where the default-button choice
    ''' is not passed, it defaults to the second button, which is No.
    ''' </summary>
    Public Function MsgBox(ByVal sMessage As String, ByVal bNeedFeedback As Boolean, ByVal bFirstButtonAsDefault As Boolean) As DialogResult
        Return MsgBox(sMessage, bNeedFeedback, bFirstButtonAsDefault, MessageBoxIcon.Exclamation)
    End Function

    Public Function MsgBox(ByVal sMessage As String) As DialogResult
        Return MsgBox(sMessage, False, False, MessageBoxIcon.Exclamation)
    End Function

    Public Function MsgBox(ByVal sMessage As String, ByVal bNeedFeedback As Boolean) As DialogResult
        Return MsgBox(sMessage, bNeedFeedback, False, MessageBoxIcon.Exclamation)
    End Function

    Public Function MsgBox(ByVal sMessage As String, ByVal bNeedFeedback As Boolean, ByVal iIcon As MessageBoxIcon) As DialogResult
        Return MsgBox(sMessage, bNeedFeedback, False, iIcon)
    End Function
#End Region

End Module
