''' <summary>
''' Keeps notes and their categories in one in-memory DataSet, whose tables are built from an XSD
''' schema and whose rows are read from and written back to an XML file. The constructor loads the
''' schema first, and the path-taking constructor then stores the data file and reads it, so tables
''' exist before any rows arrive. Add, edit, delete and category methods change rows, call
''' AcceptChanges and, when asked, write the whole DataSet back through SaveFile. Row-level failures
''' are shown with Common.MsgBox and returned as -1, False or Nothing, while schema and
''' unreadable-file errors are thrown.
''' </summary>
Public Class ApplicationData

#Region "Class public vars"
    ''' <summary>
    ''' Path used by the parameterless GetAll and SaveFile; only the path-taking constructor sets
    ''' it.
    ''' </summary>
    Private msDataFile As String

    ''' <summary>
    ''' The one DataSet that every member reads and changes.
    ''' </summary>
    Private ds As DataSet

    Public Property DataSet() As DataSet
        Get
            Return Me.ds
        End Get
        Set(ByVal Value As DataSet)
            ' Replacing the DataSet makes every later lookup, edit and save use the new one.
            ds = Value
        End Set
    End Property
#End Region

#Region "Class public Methods"

    ''' <summary>
    ''' Builds a separate DataSet and leaves Me.ds untouched, so the result is for the caller only.
    ''' </summary>
    Public Function GetAll(ByVal xsdFile As String, ByVal xmlFile As String) As DataSet
        Dim ds As New DataSet

        Try
            ds.ReadXmlSchema(xsdFile)
        Catch ex As System.Exception
            ' Puts the cursor back to the default before the exception leaves, so a busy cursor
            ' does not stay on during error handling.
            Cursor.Current = Cursors.Default
            Throw New Exception("Can't find schema file '" + xsdFile + "', please copy the file to this location and try again!", ex)
        End Try

        Try
            ' Any read error, including a missing file, is ignored, so the caller gets the
            ' schema's tables, possibly empty.
            ds.ReadXml(xmlFile)
        Catch
        End Try

        Return ds
    End Function

    Public Function GetAll() As DataSet
        Try
            ' Rows are read into the existing DataSet, not a fresh one. A missing file leaves
            ' whatever is already loaded; a file that can't be read is an error, so that no later
            ' save overwrites it with the empty tables.
            Me.ds.ReadXml(Me.msDataFile)
        Catch ex As System.Exception
            ' Only rethrows when the file exists; a missing file is treated as "no data yet".
            If System.IO.File.Exists(Me.msDataFile) Then Throw New Exception("Can't read data file '" + Me.msDataFile + "'! " + ex.Message, ex)
        End Try

        Return Me.ds
    End Function

    ''' <summary>
    ''' Unlike the parameterless overload, every read failure is ignored here, even for a file that
    ''' exists.
    ''' </summary>
    Public Function GetAll(ByVal sDataFile As String) As DataSet
        Try
            Me.ds.ReadXml(sDataFile)
        Catch ex As System.Exception

        End Try

        Return Me.ds
    End Function

    Public Function GetRow(ByVal iKey As Integer) As DataRow
        Try
            ' The key is compared as a quoted string, e.g. iKey 5 gives the filter key='5'; only
            ' the first match is returned and no match gives Nothing.
            Dim Rows As DataRow() = Me.ds.Tables(Common.TableName).Select("key='" & iKey & "'")
            If Rows.Length > 0 Then
                Return Rows(0)
            End If
            Return Nothing
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The notes table is searched by its key column and any other table by an id column.
    ''' </summary>
    Public Function GetRow(ByVal sTable As String, ByVal iId As Integer) As DataRow
        Try
            Dim Rows As DataRow()
            If sTable = Common.TableName Then
                Rows = Me.ds.Tables(sTable).Select("key='" & iId & "'")
            Else
                Rows = Me.ds.Tables(sTable).Select("id='" & iId & "'")
            End If
            If Rows.Length > 0 Then
                Return Rows(0)
            End If
            Return Nothing
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when no row matches; DBNull columns leave the record's default values in
    ''' place.
    ''' </summary>
    Public Function GetNoteRecord(ByVal iId As Integer) As Object
        Dim Row As DataRow = Me.GetRow(iId)
        Dim myRecord As New Common.NotesRecord
        If IsNothing(Row) = False Then
            ' Id is taken from the argument, which equals the row's key because the row was found
            ' by it.
            myRecord.Id = iId
            If IsDBNull(Row("title")) = False Then
                myRecord.Title = CStr(Row("title"))
            End If
            If IsDBNull(Row("desc")) = False Then
                myRecord.Desc = CStr(Row("desc"))
            End If
            If IsDBNull(Row("datetime")) = False Then
                myRecord.DateAndTime = CDate(Row("datetime"))
            End If
            If IsDBNull(Row("category")) = False Then
                myRecord.Category = CInt(Row("category"))
            End If
            If IsDBNull(Row("importance")) = False Then
                myRecord.Importance = CInt(Row("importance"))
            End If
            Return myRecord
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The key is never assigned here, so the value returned is whatever the table's schema fills
    ''' in when the row is added; importance and category stay unset.
    ''' </summary>
    Public Function Add(ByVal dataTitle As String, ByVal dataDesc As String, ByVal bSaveFile As Boolean) As Integer
        Try
            Dim dataRow As DataRow = Me.ds.Tables(Common.TableName).NewRow()
            dataRow("title") = dataTitle
            dataRow("desc") = dataDesc
            dataRow("datetime") = Date.Now
            Me.ds.Tables(Common.TableName).Rows.Add(dataRow)
            ' AcceptChanges marks the new row as unchanged, so the in-memory table and a later
            ' WriteXml both see it as ordinary data.
            Me.ds.AcceptChanges()

            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return CInt(dataRow("key"))
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' ByRef lets the assigned key reach the caller's record through newNote.Id; on failure -1 is
    ''' returned and Id is left as it was.
    ''' </summary>
    Friend Function Add(ByRef newNote As Common.NotesRecord, ByVal bSaveFile As Boolean) As Integer
        Try
            Dim dataRow As DataRow = Me.ds.Tables(Common.TableName).NewRow()
            dataRow("title") = newNote.Title
            dataRow("desc") = newNote.Desc
            dataRow("datetime") = newNote.DateAndTime
            dataRow("importance") = newNote.Importance
            dataRow("category") = newNote.Category
            Me.ds.Tables(Common.TableName).Rows.Add(dataRow)
            Me.ds.AcceptChanges()

            ' Save changes.
            If bSaveFile = True Then SaveFile()
            ' Set after SaveFile, whose False result is not checked, so a failed save still
            ' returns the new key.
            newNote.Id = CInt(dataRow("key"))
            Return CInt(dataRow("key"))
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Always saves, so clearing empties the table both in memory and in the data file.
    ''' </summary>
    Public Function ClearAll(ByVal sTableName As String) As Boolean
        Try

            ' Delete all rows.
            Me.ds.Tables(sTableName).Clear()

            ' Save changes.
            Me.SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

    ' Edit a DataBase row.
    Public Function Edit(ByVal dataKey As String, ByVal dataTitle As String, ByVal dataDesc As String, ByVal bSaveFile As Boolean) As Boolean
        Try
            ' Get the correct row using the key of the record.
            Dim Rows As DataRow() = Me.ds.Tables(Common.TableName).Select("key='" + dataKey + "'")
            ' If no row has this key, Rows(0) throws, which is caught and returned as False.
            Rows(0).BeginEdit()
            Rows(0)("key") = dataKey
            Rows(0)("title") = dataTitle
            Rows(0)("desc") = dataDesc
            ' The timestamp is reset to now on every edit, while the record-based overload keeps
            ' the record's own time.
            Rows(0)("datetime") = Date.Now
            Rows(0).EndEdit()
            Me.ds.AcceptChanges()
            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the row by NoteRec.Id and copies all editable fields, including importance and
    ''' category, keeping the record's timestamp.
    ''' </summary>
    Friend Function Edit(ByVal NoteRec As Common.NotesRecord, ByVal bSaveFile As Boolean) As Boolean
        Try
            ' Get the correct row using the key of the record.
            Dim Rows As DataRow() = Me.ds.Tables(Common.TableName).Select("key='" & NoteRec.Id & "'")
            Rows(0).BeginEdit()
            Rows(0)("title") = NoteRec.Title
            Rows(0)("desc") = NoteRec.Desc
            Rows(0)("datetime") = NoteRec.DateAndTime
            Rows(0)("importance") = NoteRec.Importance
            Rows(0)("category") = NoteRec.Category
            Rows(0).EndEdit()
            Me.ds.AcceptChanges()
            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function


    Public Function Delete(ByVal dataKey As String, ByVal bSaveFile As Boolean) As Boolean
        Try
            ' Get the correct row using the key of the record.
            Dim Rows As DataRow() = Me.ds.Tables(Common.TableName).Select("key='" + dataKey + "'")

            ' Delete a row.
            Rows(0).Delete()
            ' After Delete, AcceptChanges removes the row from the table, so it is gone from
            ' memory and from the next save.
            Me.ds.AcceptChanges()

            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes every table of the DataSet to the file; reading it back depends on the schema loaded
    ''' by the constructor.
    ''' </summary>
    Public Function SaveFile(ByVal xmlFile As String) As Boolean
        Try
            ' Save changes.
            Me.ds.WriteXml(xmlFile)
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

    Public Function SaveFile() As Boolean
        ' Saves to the path given to the path-taking constructor.
        Return SaveFile(Me.msDataFile)
    End Function

#End Region

#Region "Construcrors"

    Public Sub New()
        MyBase.New()
        ds = New DataSet

        Try
            ' A missing or bad schema file stops construction, since no other member can work
            ' without the tables it defines.
            ds.ReadXmlSchema(Common.xsdApplicationData)
        Catch ex As System.Exception
            Cursor.Current = Cursors.Default
            Throw New Exception("Can't find schema file '" + Common.xsdApplicationData + "', please copy the file to this location and try again!", ex)
        End Try
    End Sub

    Public Sub New(ByVal DataFilePath As String)
        ' The default constructor must run first so the schema is loaded before rows are read into
        ' it.
        Me.New() 'First call the default c-tor and then continue
        Me.msDataFile = DataFilePath
        ' A missing file leaves empty tables; an existing file that can't be read throws out of
        ' the constructor.
        GetAll()
    End Sub
#End Region

#Region "Categories Methods"
    Public Function AddCategory(ByVal sCategoryName As String, ByVal bSaveFile As Boolean) As Integer
        Try
            ' As with notes, the id is not set here and comes from the table's schema when the row
            ' is added.
            Dim dataRow As DataRow = Me.ds.Tables(Common.CatTable).NewRow()
            dataRow("name") = sCategoryName
            Me.ds.Tables(Common.CatTable).Rows.Add(dataRow)
            Me.ds.AcceptChanges()

            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return CInt(dataRow("id"))
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Uses an unquoted numeric filter, e.g. iId 3 gives id=3; no match makes Rows(0) throw and
    ''' returns False.
    ''' </summary>
    Public Function EditCategory(ByVal iId As Integer, ByVal sCategoryName As String, ByVal bSaveFile As Boolean) As Boolean
        Try
            ' Get the correct row using the key of the record.
            Dim Rows As DataRow() = Me.ds.Tables(Common.CatTable).Select("id=" & iId)
            Rows(0).BeginEdit()
            Rows(0)("name") = sCategoryName
            Rows(0).EndEdit()
            Me.ds.AcceptChanges()
            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deleting a category also moves every note that used it to category -1, all inside one
    ''' AcceptChanges and at most one save.
    ''' </summary>
    Public Function DeleteCategory(ByVal iId As Integer, ByVal bSaveFile As Boolean) As Boolean
        Try
            ' Get the correct row using the key of the record.
            Dim Rows As DataRow() = Me.ds.Tables(Common.CatTable).Select("id=" & iId)

            ' Delete a row.
            Rows(0).Delete()
            ' Clear the category of all notes with that category
            Dim DataRows As DataRow() = Me.ds.Tables(Common.TableName).Select("category=" & iId)
            Dim drow As DataRow
            For Each drow In DataRows
                ' -1 is the value used for a note with no category.
                drow("category") = -1
            Next
            Me.ds.AcceptChanges()

            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns 0 when the notes table can't be reached, as well as when it is empty.
    ''' </summary>
    Public Function GetCount() As Integer
        Dim iCount As Integer = 0
        Try
            iCount = Me.ds.Tables(Common.TableName).Rows.Count
        Catch
        End Try
        Return iCount
    End Function

    ''' <summary>
    ''' Sets only the category, without checking that it exists in the category table; the note's
    ''' timestamp is left unchanged.
    ''' </summary>
    Public Function ChangeCategory(ByVal dataKey As Integer, ByVal newCategory As Integer, ByVal bSaveFile As Boolean) As Boolean
        Try
            ' Get the correct row using the key of the record.
            Dim Rows As DataRow() = Me.ds.Tables(Common.TableName).Select("key=" & dataKey)
            Rows(0).BeginEdit()
            Rows(0)("category") = newCategory
            Rows(0).EndEdit()
            Me.ds.AcceptChanges()
            ' Save changes.
            If bSaveFile = True Then SaveFile()
            Return True
        Catch ex As Exception
            Common.MsgBox(ex.Message, False)
            Return False
        End Try
    End Function

End Class
