' Keeps an in-memory, 1-based list of parent/child area relations for one design and moves it
' between the I4II2P table, the caller and a fixed-width text file. Callers set ParentIndex to
' pick a slot, then read or write Id, Areaparent, Priority and AreaChild, which all act on that
' slot, while ParentCount sizes the array. RecordRead fills slots from the database, and
' RecordUpdate and ExportText walk slots 1 to ParentCount. ImportText reads the file back through
' slot 1 and RecordInsert. A database connection is opened in the constructor and closed only when
' the object is finalized.
Imports Microsoft.VisualBasic.Compatibility

Namespace CLS
Public Class IdentifyParent

    Private Data As DataLayer
    ''' <summary>
    ''' Slot 0 is allocated but never filled by RecordRead or ImportText. Entries are created by the
    ''' property setters, so reading a field of a slot that was never set throws
    ''' NullReferenceException.
    ''' </summary>
    Private DataParent() As ParentType
    Private Files_Renamed As Files
    Private Record As ADODB.Recordset
    Private ValidateString As StringManipulation
    Private WCountParent As Integer
    ''' <summary>
    ''' Cursor shared by all four field properties; nothing checks it against the array bounds
    ''' before use.
    ''' </summary>
    Private WInd As Integer
    ''' <summary>
    ''' Row count from the last RecordRead count query; ImportText changes ParentCount but leaves
    ''' this value as it was.
    ''' </summary>
    Private WTotalRows As Integer

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' One relation row: design id, parent area, priority and child area.
    ''' </summary>
    Public Class ParentType
        Public AreaChild As Integer
        Public Areaparent As Integer
        Public Id As Integer
        Public Priority As Integer
    End Class

    Public Property Id() As Integer
        Get
            Id = DataParent(WInd).Id
        End Get
        Set (ByVal Value As Integer)
            ' The setter allocates the slot on its first write, so a freshly ReDim'd array can be
            ' filled field by field; the other three setters do the same.
            If DataParent(WInd) Is Nothing Then
                DataParent(WInd) = New ParentType
            End If
            DataParent(WInd).Id = Value
        End Set
    End Property

    Public Property Areaparent() As Integer
        Get
            Areaparent = DataParent(WInd).Areaparent
        End Get
        Set (ByVal Value As Integer)
            If DataParent(WInd) Is Nothing Then
                DataParent(WInd) = New ParentType
            End If
            DataParent(WInd).Areaparent = Value
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            Priority = DataParent(WInd).Priority
        End Get
        Set (ByVal Value As Integer)
            If DataParent(WInd) Is Nothing Then
                DataParent(WInd) = New ParentType
            End If
            DataParent(WInd).Priority = Value
        End Set
    End Property

    Public Property AreaChild() As Integer
        Get
            AreaChild = DataParent(WInd).AreaChild
        End Get
        Set (ByVal Value As Integer)
            If DataParent(WInd) Is Nothing Then
                DataParent(WInd) = New ParentType
            End If
            DataParent(WInd).AreaChild = Value
        End Set
    End Property

    Public Property ParentCount() As Integer
        Get
            ParentCount = WCountParent
        End Get
        Set (ByVal Value As Integer)
            ' Setting the count ReDims the array to Value + 1 elements (indices 0..Value), so
            ' slots 1..Value exist, e.g. 3 gives indices 0..3. Preserve keeps filled slots when
            ' growing, and shrinking drops the tail.
            WCountParent = Value
            If DataParent Is Nothing Then
                ReDim DataParent(WCountParent)
            Else
                ReDim Preserve DataParent(WCountParent)
            End If
        End Set
    End Property

    Public Property ParentIndex() As Integer
        Get
            ParentIndex = WInd
        End Get
        Set (ByVal Value As Integer)
            WInd = Value
        End Set
    End Property

    Public ReadOnly Property RowsTotal() As Integer
        Get
            RowsTotal = WTotalRows
        End Get
    End Property

    ''' <summary>
    ''' Runs from the constructor, so each instance opens its own DataLayer connection before any
    ''' Record method can use Data.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ValidateString = New StringManipulation
        Data = New DataLayer
        Data.Connect()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ValidateString = Nothing
        Data.DisConnect()
        Data = Nothing
    End Sub

    ''' <summary>
    ''' The connection is released only when the garbage collector finalizes the object, so it stays
    ''' open for the object's whole lifetime.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Reloads the list for DesignId. An areaNumber above 0 limits it to relations where that area
    ''' is parent or child, and column chooses the join and ordering.
    ''' </summary>
    Public Sub RecordRead(ByVal DesignId As Integer, ByVal column As Integer, ByVal areaNumber As Integer)
        Dim SQL As String
        ParentIndex = 0
        ' Clearing first makes the ParentCount setter take the plain ReDim path, so no slots from
        ' an earlier read survive.
        DataParent = Nothing
        SQL = "select count(I2DSGN) From I4II2P where I2DSGN = " & DesignId
        If areaNumber > 0 Then
            SQL = SQL & " AND ( I2ARPA = " & areaNumber & " OR I2ARCH = " & areaNumber & " ) "
        End If
        Record = Data.exec(SQL)
        WTotalRows = Record.Fields(0).Value
        ParentCount = Record.Fields(0).Value
        ' With no rows the array holds only slot 0, and every loop over 1..ParentCount does
        ' nothing.
        If Record.Fields(0).Value = 0 Then Exit Sub


        SQL = ""
        ' Column 0 joins I4IIHP on the parent area and column 1 joins on the child area; both
        ' order by that area's IHAREA, then by numeric priority. Any other value skips the join
        ' and orders by priority only.
        If column = 0 Then
            If areaNumber > 0 Then
                SQL = "select I2DSGN,I2ARPA,I2PRIO,I2ARCH From I4II2P  INNER JOIN I4IIHP on I4II2P.I2DSGN = I4IIHP.IHDSGN AND I4II2P.I2ARPA = I4IIHP.IHARNR where " & "I2DSGN = " & DesignId & " AND ( I2ARPA = " & areaNumber & " OR I2ARCH = " & areaNumber & " ) " & " Order by I4IIHP.IHAREA, val(I2PRIO) "
            Else
                SQL = "select I2DSGN,I2ARPA,I2PRIO,I2ARCH From I4II2P  INNER JOIN I4IIHP on I4II2P.I2DSGN = I4IIHP.IHDSGN AND I4II2P.I2ARPA = I4IIHP.IHARNR where " & "I2DSGN = " & DesignId & " Order by I4IIHP.IHAREA, val(I2PRIO) "
            End If
        ElseIf column = 1 Then
            If areaNumber > 0 Then
                SQL = "select I2DSGN,I2ARPA,I2PRIO,I2ARCH From I4II2P INNER JOIN I4IIHP on I4II2P.I2DSGN = I4IIHP.IHDSGN AND I4II2P.I2ARCH = I4IIHP.IHARNR where " & "I2DSGN = " & DesignId & " AND ( I2ARPA = " & areaNumber & " OR I2ARCH = " & areaNumber & " ) " & " Order by I4IIHP.IHAREA, val(I2PRIO) "
            Else
                SQL = "select I2DSGN,I2ARPA,I2PRIO,I2ARCH From I4II2P INNER JOIN I4IIHP on I4II2P.I2DSGN = I4IIHP.IHDSGN AND I4II2P.I2ARCH = I4IIHP.IHARNR where " & "I2DSGN = " & DesignId & " Order by I4IIHP.IHAREA, val(I2PRIO) "
            End If
        Else
            If areaNumber > 0 Then
                SQL = "select I2DSGN,I2ARPA,I2PRIO,I2ARCH From I4II2P where I2DSGN = " & DesignId & " AND ( I2ARPA = " & areaNumber & " OR I2ARCH = " & areaNumber & " ) " & " order by val(I2PRIO) "
            Else
                SQL = "select I2DSGN,I2ARPA,I2PRIO,I2ARCH From I4II2P where I2DSGN = " & DesignId & " order by val(I2PRIO) "
            End If
        End If
        Record = Data.exec(SQL)
        Record.MoveFirst()
        ParentIndex = 1
        ' Fills slots 1..ParentCount in query order, one record per slot; AnyNumber converts each
        ' field before it is stored.
        Do While ParentCount >= ParentIndex
            Id = ValidateString.AnyNumber(Record.Fields(0).Value)
            Areaparent = ValidateString.AnyNumber(Record.Fields(1).Value)
            Priority = ValidateString.AnyNumber(Record.Fields(2).Value)
            AreaChild = ValidateString.AnyNumber(Record.Fields(3).Value)
            Record.MoveNext()
            ParentIndex = ParentIndex + 1
        Loop
    End Sub

    ''' <summary>
    ''' Replaces the stored relations of the design whose Id is in slot 1. All its rows are deleted,
    ''' then each slot from 1 to ParentCount is inserted again, and slots whose Id is 0 are dropped.
    ''' </summary>
    Public Sub RecordUpdate()
        ParentIndex = 1
        Record = Data.exec("DELETE FROM I4II2P where I2DSGN = " & Id)
        ParentIndex = 1
        Do While ParentCount >= ParentIndex
            If Id > 0 Then _
                    Record = _
                            Data.exec("Insert into I4II2P (I2DSGN,I2ARPA,I2PRIO,I2ARCH )values (" & Id & "," & Areaparent & "," & _
                             Priority & "," & AreaChild & ")")
            ParentIndex = ParentIndex + 1
        Loop
    End Sub


    ''' <summary>
    ''' Inserts only the slot at the current ParentIndex, with no duplicate check; ImportText relies
    ''' on this after filling slot 1.
    ''' </summary>
    Public Sub RecordInsert()
        Record = _
                Data.exec("Insert into I4II2P (I2DSGN,I2ARPA,I2PRIO,I2ARCH )values (" & Id & "," & Areaparent & "," & _
                                 Priority & "," & AreaChild & ")")
    End Sub

    Public Sub RecordDeleteAll(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        Record = Data.exec("DELETE FROM I4II2P where I2DSGN = " & DesignId)
        ParentIndex = 0
        ' Also empties the in-memory list, so the property getters have no slots to read until
        ' ParentCount is set again.
        DataParent = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the design's relations in which the area is parent or child.
    ''' </summary>
    Public Sub RecordDeleteAllForArea(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        ' The three values fill the ? placeholders in order: design, then the area as parent and
        ' as child.
        Record = Data.exec("DELETE FROM I4II2P where I2DSGN = ? AND (I2ARPA = ? OR I2ARCH = ?)", DesignId, AreaNumber, AreaNumber)
    End Sub

    ''' <summary>
    ''' Deletes only the row that matches all four values.
    ''' </summary>
    Public Sub RecordDeleteOne(ByVal DesignId As Integer, ByVal Areaparent As Integer, ByVal AreaChild As Integer, _
                             ByVal Priority As Integer)
        Dim Sql As String
        Sql = "DELETE FROM I4II2P where I2DSGN = " & DesignId & " and I2ARPA =" & Areaparent
        Sql = Sql & " and i2prio = " & Priority & " and i2arch=" & AreaChild
        Record = Data.exec(Sql)
    End Sub

    Public Sub RecordInsertOne(ByVal DesignId As Integer, ByVal Areaparent As Integer, ByVal AreaChild As Integer, _
                               ByVal Priority As Integer)
        Dim Sql As String

        'Check if the Record Already Exists in SQL
        Sql = "select count(I2DSGN) FROM I4II2P where I2DSGN = " & DesignId & " and I2ARPA =" & Areaparent
        Sql = Sql & " and i2prio = " & Priority & " and i2arch=" & AreaChild
        Record = Data.exec(Sql)
        ' Inserting only when the count is 0 keeps exact duplicates of the four columns out of the
        ' table.
        If Record.Fields(0).Value = 0 Then
            ' Insert Record Into I4II2P
            Sql = "INSERT INTO I4II2P (I2DSGN,I2ARPA,i2prio,i2arch) VALUES (" & DesignId & "," & Areaparent & "," & _
                  Priority & "," & AreaChild & ")"
            Record = Data.exec(Sql)
        End If
    End Sub

    ''' <summary>
    ''' Used by ImportText to clear the design's rows and the in-memory list before the file is
    ''' loaded.
    ''' </summary>
    Private Sub RecordDeleteAllImport(ByVal DsgnID As Integer)
        Record = Data.exec("DELETE FROM I4II2P where I2DSGN = " & DsgnID)
        ParentIndex = 0
        DataParent = Nothing
    End Sub

    Public Sub ExportText()
        Dim FileToOpen As String
        Dim ParentId As New VB6.FixedLengthString(6), AreaParentValue As New VB6.FixedLengthString(6) _
            , PriorityValue As New VB6.FixedLengthString(6), AreaChildValue As New VB6.FixedLengthString(6)
        Dim OutputLine As String

        ' Temp folder plus the fixed name I4II2P; ImportText reads the same path.
        FileToOpen = GlobalVar.GetGlobalVar().MainFormDisplay.Param.TempFolder & "\"c & "I4II2P"

        ' File number 1 is hard-coded here and in ImportText.
        FileOpen(1, FileToOpen, OpenMode.Output)

        ' Get Data
        ParentIndex = 1
        Do While ParentCount >= ParentIndex

            ' RSet right-aligns the value in the 6-character field, and the padding spaces are
            ' then turned into zeros, e.g. Id 42 becomes 000042.
            ParentId.Value = RSet(Id.ToString, ParentId.Value.Length)
            ParentId.Value = ParentId.Value.Replace(" ", "0")

            AreaParentValue.Value = RSet(Areaparent.ToString, AreaParentValue.Value.Length)
            AreaParentValue.Value = AreaParentValue.Value.Replace(" ", "0")


            PriorityValue.Value = RSet(Priority.ToString, PriorityValue.Value.Length)
            PriorityValue.Value = PriorityValue.Value.Replace(" ", "0")


            AreaChildValue.Value = RSet(AreaChild.ToString, AreaChildValue.Value.Length)
            AreaChildValue.Value = AreaChildValue.Value.Replace(" ", "0")

            ' Each line is 24 characters: design id, parent area, priority and child area, at the
            ' offsets ImportText reads back.
            OutputLine = ParentId.Value & AreaParentValue.Value & PriorityValue.Value & AreaChildValue.Value

            PrintLine(1, OutputLine)
            ParentIndex = ParentIndex + 1
        Loop

        FileClose(1)
    End Sub

    ''' <summary>
    ''' Rebuilds the relations from the file that ExportText writes, then deletes the file. If the
    ''' file is absent, nothing is changed.
    ''' </summary>
    Public Sub ImportText(ByVal DsgId As Integer)
        Dim FileToOpen As String = ""

        Dim InputLine As String = ""

        Files_Renamed = New Files
        FileToOpen = GlobalVar.GetGlobalVar().MainFormDisplay.Param.TempFolder & "\"c & "I4II2P"


        If Not Files_Renamed.FileExist(FileToOpen) Then
            Files_Renamed = Nothing
            Exit Sub
        End If


        'delete Design before insert
        RecordDeleteAllImport(DsgId)

        DataParent = Nothing

        ' Count 2 only sizes the array to indices 0..2 so that slot 1 exists. Each line is written
        ' into slot 1 and inserted at once, so afterwards slot 1 holds only the last line.
        ParentCount = 2
        ParentIndex = 1
        FileOpen(1, FileToOpen, OpenMode.Input)

        Do While Not EOF(1)
            InputLine = LineInput(1)

            ' Blank lines are skipped; any other line must be at least 24 characters long, or
            ' Substring throws.
            If Not InputLine.Trim.Length > 0 Then Continue Do

            Id = ValidateString.AnyNumber(InputLine.Substring(0, 6))
            Areaparent = ValidateString.AnyNumber(InputLine.Substring(6, 6))
            Priority = ValidateString.AnyNumber(InputLine.Substring(12, 6))
            AreaChild = ValidateString.AnyNumber(InputLine.Substring(18, 6))

            ' The row uses the design id read from the line; DsgId only decides which rows were
            ' deleted.
            RecordInsert()
        Loop
        FileClose(1)

        Files_Renamed.FileDelete(FileToOpen)
        Files_Renamed = Nothing
    End Sub
End Class
End Namespace
