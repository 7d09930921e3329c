' Loads, edits and writes rows of the I4IIDP table for a design's areas and criteria, holding them
' as IdentifyType entries in an array used from index 1. Every field property acts on the entry at
' the current index and creates the array and that entry on first access, so callers pick a row by
' setting IdentifyIndex and then read or set fields. The read methods clear the array, count the
' matching rows, size the array to that count and fill entries 1 to count. RecordUpdate and
' ExportText walk the same range back to the database or out to a fixed-width text file, which
' ImportText reads back in. Other methods renumber an area across several tables or delete rows by
' key.
Imports Microsoft.VisualBasic.Compatibility
Imports PC_Designer.Globals
Namespace CLS
Public Class Identify
    ''' <summary>
    ''' Connected in the constructor and disconnected only in Finalize, so each instance holds its
    ''' own connection for its whole life.
    ''' </summary>
    Private Data As DataLayer
    ''' <summary>
    ''' Sized 0 to the count; loops use entries 1 to count, and slot 0 is filled only when a
    ''' property is touched while WInd is 0.
    ''' </summary>
    Private DataIdentify() As IdentifyType
    Private Files_Renamed As Files
    ''' <summary>
    ''' Reused for every statement; each Exec result replaces the previous one.
    ''' </summary>
    Private Record As ADODB.Recordset
    Private ValidateString As StringManipulation
    ''' <summary>
    ''' Upper bound of DataIdentify and the last entry that loops visit; the delete methods that
    ''' clear the array leave it unchanged.
    ''' </summary>
    Private WCountIdentify As Integer
    ''' <summary>
    ''' Current entry for every field property; many methods move it as a side effect, and after a
    ''' loop it sits one past the last entry.
    ''' </summary>
    Private WInd As Integer
    ''' <summary>
    ''' Result of the last read method's count query, set even when no rows are then loaded.
    ''' </summary>
    Private WTotalRows As Integer
    ''' <summary>
    ''' Id maps to IDDSGN, the design, Number to IDARNR, the area, and Criteria to IDCRNR; together
    ''' these three columns are the row key for update and delete.
    ''' </summary>
    Public Property Id() As Integer
        Get
            CreateNewDataIdentify()
            Id = DataIdentify(WInd).Id
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).Id = Value
        End Set
    End Property
    Public Property Number() As Integer
        Get
            CreateNewDataIdentify()
            Number = DataIdentify(WInd).Number
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).Number = Value
        End Set
    End Property
    Public Property Criteria() As Integer
        Get
            CreateNewDataIdentify()
            Criteria = DataIdentify(WInd).Criteria
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).Criteria = Value
        End Set
    End Property
    Public Property Content() As String
        Get
            CreateNewDataIdentify()
            Content = DataIdentify(WInd).Content
        End Get
        Set(ByVal Value As String)
            CreateNewDataIdentify()
            ' The string setters pass values through AnyString, so the stored text may differ from
            ' the text assigned.
            DataIdentify(WInd).Content = ValidateString.AnyString(Value)
        End Set
    End Property
    Public Property Format_Renamed() As String
        Get
            CreateNewDataIdentify()
            Format_Renamed = DataIdentify(WInd).Format_Renamed
        End Get
        Set(ByVal Value As String)
            CreateNewDataIdentify()
            DataIdentify(WInd).Format_Renamed = ValidateString.AnyString(Value)
        End Set
    End Property
    Public Property PageFrom() As Integer
        Get
            CreateNewDataIdentify()
            PageFrom = DataIdentify(WInd).PageFrom
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).PageFrom = Value
        End Set
    End Property
    Public Property PageTo() As Integer
        Get
            CreateNewDataIdentify()
            PageTo = DataIdentify(WInd).PageTo
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).PageTo = Value
        End Set
    End Property
    Public Property LineFrom() As Integer
        Get
            CreateNewDataIdentify()
            LineFrom = DataIdentify(WInd).LineFrom
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).LineFrom = Value
        End Set
    End Property
    Public Property LineTo() As Integer
        Get
            CreateNewDataIdentify()
            LineTo = DataIdentify(WInd).LineTo
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).LineTo = Value
        End Set
    End Property
    Public Property PosInLine() As Integer
        Get
            CreateNewDataIdentify()
            PosInLine = DataIdentify(WInd).PosInLine
        End Get
        Set(ByVal Value As Integer)
            CreateNewDataIdentify()
            DataIdentify(WInd).PosInLine = Value
        End Set
    End Property
    Public Property Oriented() As String
        Get
            CreateNewDataIdentify()
            Oriented = DataIdentify(WInd).Oriented
        End Get
        Set(ByVal Value As String)
            CreateNewDataIdentify()
            DataIdentify(WInd).Oriented = ValidateString.AnyString(Value)
        End Set
    End Property
    Public Property IdentifyCount() As Integer
        Get
            IdentifyCount = WCountIdentify
        End Get
        Set(ByVal Value As Integer)
            ' Setting the count resizes the array to indices 0..Value; with Preserve, growing from
            ' 3 to 5 keeps entries 1 to 3 and adds two empty slots, while shrinking drops the
            ' highest entries.
            WCountIdentify = Value
            If DataIdentify Is Nothing Then
                ReDim DataIdentify(WCountIdentify)
            Else
                ReDim Preserve DataIdentify(WCountIdentify)
            End If
        End Set
    End Property
    Public Property IdentifyIndex() As Integer
        Get
            IdentifyIndex = WInd
        End Get
        Set(ByVal Value As Integer)
            WInd = Value
        End Set
    End Property
    Public ReadOnly Property RowsTotal() As Integer
        Get
            RowsTotal = WTotalRows
        End Get
    End Property
    ''' <summary>
    ''' Builds the array at the current count and a fresh entry at WInd, so reading an unset row
    ''' gives zero or Nothing instead of failing; an index above the count still raises an
    ''' out-of-range error.
    ''' </summary>
    Private Sub CreateNewDataIdentify()
        If DataIdentify Is Nothing Then
            ReDim DataIdentify(WCountIdentify)
        End If
        If DataIdentify(WInd) Is Nothing Then
            DataIdentify(WInd) = New IdentifyType
        End If
    End Sub
    ''' <summary>
    ''' Called from the constructor, so Data is connected before any read or write method runs.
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
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Replaces the loaded entries with every row of the design, one entry per row, numbered from
    ''' 1.
    ''' </summary>
    Public Sub RecordRead(ByVal DesignId As Integer)
        WInd = 0
        DataIdentify = Nothing
        Record = Data.Exec("select count(IDDSGN) From I4IIDP where IDDSGN = " & DesignId)
        WTotalRows = CInt(Record.Fields(0).Value)
        If Not (CInt(Record.Fields(0).Value) = 0) Then
            IdentifyCount = CInt(Record.Fields(0).Value)
            ' Rows come back ordered by area number, so entry 1 holds the lowest area.
            Record = Data.Exec("select IDDSGN,IDARNR,IDCRNR,IDCRIX,IDFFMT,IDPAGF,IDPAGT,IDLINE,IDLINT,IDPOSL,IDORTN From I4IIDP" & " where IDDSGN = " & DesignId & "  order by IDARNR")
            WInd = 1
            Do While IdentifyCount >= WInd
                ' ToString turns each field into text before AnyNumber or AnyString converts it,
                ' so a null column reaches those helpers as text rather than as a database null.
                Id = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
                Number = ValidateString.AnyNumber(Record.Fields(1).Value.ToString)
                Criteria = ValidateString.AnyNumber(Record.Fields(2).Value.ToString)
                Content = ValidateString.AnyString(Record.Fields(3).Value.ToString)
                Format_Renamed = ValidateString.AnyString(Record.Fields(4).Value.ToString)
                PageFrom = ValidateString.AnyNumber(Record.Fields(5).Value.ToString)
                PageTo = ValidateString.AnyNumber(Record.Fields(6).Value.ToString)
                LineFrom = ValidateString.AnyNumber(Record.Fields(7).Value.ToString)
                LineTo = ValidateString.AnyNumber(Record.Fields(8).Value.ToString)
                PosInLine = ValidateString.AnyNumber(Record.Fields(9).Value.ToString)
                Oriented = ValidateString.AnyString(Record.Fields(10).Value.ToString)
                Record.MoveNext()
                WInd = WInd + 1
            Loop
        Else
            ' With no rows the array is left Nothing and resized to a single empty slot 0 with a
            ' count of 0, so loops over 1..count do nothing.
            IdentifyCount = 0
        End If
    End Sub
    ''' <summary>
    ''' Loads the row for one design, area and criteria into entry 1.
    ''' </summary>
    Public Sub RecordReadOneRecord(ByVal DesignId As Integer, ByVal AreaNumber As Integer, ByVal Criteria As Integer)
        WInd = 0
        DataIdentify = Nothing
        Record = Data.Exec("select count(IDDSGN) From I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber & " and IDCRNR = " & Criteria)
        WTotalRows = CInt(Fix(Val(Record.Fields(0).Value)))
        ' With no matching row it returns with the array cleared and nothing loaded.
        If CInt(Record.Fields(0).Value) = 0 Then Exit Sub
        IdentifyCount = CInt(Record.Fields(0).Value)
        Record = Data.Exec("select IDDSGN,IDARNR,IDCRNR,IDCRIX,IDFFMT,IDPAGF,IDPAGT,IDLINE,IDLINT,IDPOSL,IDORTN From I4IIDP" & " where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber & " and IDCRNR = " & Criteria)
        WInd = 1
        ' Only the first row of the result is read, even when the count is larger.
        Record.MoveFirst()
        Id = ValidateString.AnyNumber(Record.Fields(0).Value)
        Number = ValidateString.AnyNumber(Record.Fields(1).Value)
        ' Me is required because the Criteria parameter hides the property of the same name.
        Me.Criteria = ValidateString.AnyNumber(Record.Fields(2).Value)
        ' TryCast gives Nothing for a database null or for a value that is not a String, before
        ' AnyString processes it.
        Content = ValidateString.AnyString(TryCast(Record.Fields(3).Value, String))
        Format_Renamed = ValidateString.AnyString(TryCast(Record.Fields(4).Value, String))
        PageFrom = ValidateString.AnyNumber(Record.Fields(5).Value)
        PageTo = ValidateString.AnyNumber(Record.Fields(6).Value)
        LineFrom = ValidateString.AnyNumber(Record.Fields(7).Value)
        LineTo = ValidateString.AnyNumber(Record.Fields(8).Value)
        PosInLine = ValidateString.AnyNumber(Record.Fields(9).Value)
        Oriented = ValidateString.AnyString(TryCast(Record.Fields(10).Value, String))
    End Sub
    ''' <summary>
    ''' Loads every criteria row of one area of a design into entries 1 to count.
    ''' </summary>
    Public Sub RecordReadAllCriteria(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        WInd = 0
        DataIdentify = Nothing
        Record = Data.Exec("select count(IDDSGN) From I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber)
        WTotalRows = CInt(Fix(Val(Record.Fields(0).Value)))
        ' No rows leave no entries: the count is set whether or not it is zero.
        IdentifyCount = CInt(Record.Fields(0).Value)
        If Not (CInt(Record.Fields(0).Value) = 0) Then
            ' This query has no ordering, so entry order follows whatever order the database
            ' returns.
            Record = Data.Exec("select IDDSGN,IDARNR,IDCRNR,IDCRIX,IDFFMT,IDPAGF,IDPAGT,IDLINE,IDLINT,IDPOSL,IDORTN From I4IIDP" & " where IDDSGN = " & DesignId & "  and IDARNR = " & AreaNumber)
            WInd = 1
            Do While IdentifyCount >= WInd
                Id = ValidateString.AnyNumber(Record.Fields(0).Value)
                Number = ValidateString.AnyNumber(Record.Fields(1).Value)
                Criteria = ValidateString.AnyNumber(Record.Fields(2).Value)
                Content = ValidateString.AnyString(TryCast(Record.Fields(3).Value, String))
                Format_Renamed = ValidateString.AnyString(TryCast(Record.Fields(4).Value, String))
                PageFrom = ValidateString.AnyNumber(Record.Fields(5).Value)
                PageTo = ValidateString.AnyNumber(Record.Fields(6).Value)
                LineFrom = ValidateString.AnyNumber(Record.Fields(7).Value)
                LineTo = ValidateString.AnyNumber(Record.Fields(8).Value)
                PosInLine = ValidateString.AnyNumber(Record.Fields(9).Value)
                Oriented = ValidateString.AnyString(TryCast(Record.Fields(10).Value, String))
                Record.MoveNext()
                WInd = WInd + 1
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Returns the criteria number to use for a new row in an area, in steps of 10; it also clears
    ''' the loaded entries.
    ''' </summary>
    Public Function RecordReadNextRecord(ByVal DesignId As Integer, ByVal AreaNumber As Integer) As Integer
        WInd = 0
        DataIdentify = Nothing
        Record = Data.Exec("select count(IDCRNR) From I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber)
        WTotalRows = CInt(Fix(Val(Record.Fields(0).Value)))
        ' No rows in the area gives 1.
        If CInt(Record.Fields(0).Value) = 0 Then
            RecordReadNextRecord = 1
            Exit Function
        Else
            Record = Data.Exec("select max(IDCRNR) From I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber)
            RecordReadNextRecord = 1
            ' Otherwise the result is the highest criteria plus 10, so a maximum of 30 gives 40; a
            ' null maximum gives 10.
            If Not (IsDBNull(Record.Fields(0).Value)) Then
                RecordReadNextRecord = CInt(Record.Fields(0).Value) + 10
            Else
                RecordReadNextRecord = 10
            End If
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Writes entries 1 to count back, one statement per entry, choosing insert or update per key.
    ''' </summary>
    Public Sub RecordUpdate()
        WInd = 1
        Do While IdentifyCount >= WInd
            ' Entries whose design or area is zero or less are skipped, which covers slots blanked
            ' by RecordDelete and slots never filled.
            If Id > 0 Then
                If Number > 0 Then
                    ' An existence check on the three-column key decides between insert and
                    ' update.
                    Record = Data.Exec("select COUNT(IDDSGN) From I4IIDP where IDDSGN = " & Id & " and IDARNR = " & Number & " and IDCRNR = " & Criteria)
                    If System.Convert.ToInt32(Record.Fields(0).Value) = 0 Then
                        ' Single quotes in text columns are doubled so they stay inside the quoted
                        ' SQL literal.
                        Record = Data.Exec("Insert into I4IIDP (IDDSGN,IDARNR,IDCRNR,IDCRIX,IDFFMT,IDPAGF,IDPAGT,IDLINE,IDLINT,IDPOSL,IDORTN) values (" & Id & "," & Number & "," & Criteria & ",'" & Replace(Content, "'", "''") & "','" & Replace(Format_Renamed, "'", "''") & "'," & PageFrom & "," & PageTo & "," & LineFrom & "," & LineTo & "," & PosInLine & ",'" & Replace(Oriented, "'", "''") & "')")
                    Else
                        ' The update rewrites every non-key column but never changes the key
                        ' itself.
                        Record = Data.Exec("Update I4IIDP set IDCRIX='" & Replace(Content, "'", "''") & "',IDFFMT='" & Replace(Format_Renamed, "'", "''") & "',IDPAGF=" & PageFrom & ",IDPAGT=" & PageTo & ",IDLINE=" & LineFrom & ",IDLINT=" & LineTo & ",IDPOSL=" & PosInLine & ",IDORTN='" & Replace(Oriented, "'", "''") & "' where IDDSGN = " & Id & " and IDARNR = " & Number & " and IDCRNR = " & Criteria)
                    End If
                End If
            End If
            WInd = WInd + 1
        Loop
    End Sub

    ''' <summary>
    ''' Matches on the current Number and moves the row to newAreaNumber. Call this,
    ''' UpdateDFPOneRecord, UpdateIFPOneRecord and UpdateIDPAndII2PRecords while Number still holds
    ''' the old area.
    ''' </summary>
    Public Sub RecordUpdateOneRecord(ByVal newAreaNumber As Integer)
        ' WInd is set to 1 first, so this always writes entry 1, the one RecordReadOneRecord
        ' fills.
        WInd = 1
        Record = Data.Exec("Update I4IIDP set IDCRIX='" & Replace(Content, "'", "''") & "',IDFFMT='" & Replace(Format_Renamed, "'", "''") & "',IDPAGF=" & PageFrom & ",IDPAGT=" & PageTo & ",IDLINE=" & LineFrom & ",IDARNR=" & newAreaNumber & ",IDLINT=" & LineTo & ",IDPOSL=" & PosInLine & ",IDORTN='" & Replace(Oriented, "'", "''") & "' where IDDSGN = " & Id & " and IDARNR = " & Number & " and IDCRNR = " & Criteria & ";")
    End Sub
    ''' <summary>
    ''' Uses the current entry's design and area, at whatever WInd holds, to move the area's I4IDFP
    ''' rows to the new number.
    ''' </summary>
    Public Sub UpdateDFPOneRecord(ByVal newAreaNumber As Integer)
        Record = Data.Exec("UPDATE I4IDFP SET  DFARNR = " & newAreaNumber & " WHERE DFDSGN = " & Id & " And DFARNR = " & Number & ";")
    End Sub
    ''' <summary>
    ''' Same renumbering for I4IIFP, keyed on the current entry's design and old area.
    ''' </summary>
    Public Sub UpdateIFPOneRecord(ByVal newAreaNumber As Integer)
        Record = Data.Exec("UPDATE I4IIFP SET  IFARNR = " & newAreaNumber & " WHERE  IFDSGN = " & Id & " And IFARNR = " & Number & ";")
    End Sub
    ''' <summary>
    ''' Carries the area renumbering into the area's other criteria in I4IIDP and into the
    ''' design's relations in I4II2P, where the area is parent or child, and into the parent number
    ''' of the areas in I4IIHP whose parent it is.
    ''' </summary>
    Public Sub UpdateIDPAndII2PRecords(ByVal newAreaNumber As Integer)
        ' The values are passed in the same order as the ? placeholders: new area, design, then
        ' old area.
        Record = Data.Exec("UPDATE I4IIDP SET IDARNR = ? WHERE IDDSGN = ? AND IDARNR = ?", newAreaNumber, Id, Number)
        Record = Data.Exec("UPDATE I4II2P SET I2ARPA = ? WHERE I2DSGN = ? AND I2ARPA = ?", newAreaNumber, Id, Number)
        Record = Data.Exec("UPDATE I4II2P SET I2ARCH = ? WHERE I2DSGN = ? AND I2ARCH = ?", newAreaNumber, Id, Number)
        Record = Data.Exec("UPDATE I4IIHP SET IHPRNT = ? WHERE IHDSGN = ? AND IHPRNT = ?", newAreaNumber, Id, Number)
    End Sub
    ''' <summary>
    ''' Deletes one row from the database only; the loaded entries stay as they were.
    ''' </summary>
    Public Sub RecordDeleteOneRecord(ByVal DesignId As Integer, ByVal AreaNumber As Integer, ByVal Criteria As Integer)
        WInd = 1
        Record = Data.Exec("delete from I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber & " and IDCRNR = " & Criteria)
    End Sub
    ''' <summary>
    ''' Inserts the current entry with no existence check, so its key must not already be present.
    ''' </summary>
    Public Sub RecordInsert()
        Record = Data.Exec("Insert into I4IIDP (IDDSGN,IDARNR,IDCRNR,IDCRIX,IDFFMT,IDPAGF,IDPAGT,IDLINE,IDLINT,IDPOSL,IDORTN) values (" & Id & "," & Number & "," & Criteria & ",'" & Replace(Content, "'", "''") & "','" & Replace(Format_Renamed, "'", "''") & "'," & PageFrom & "," & PageTo & "," & LineFrom & "," & LineTo & "," & PosInLine & ",'" & Replace(Oriented, "'", "''") & "')")
    End Sub
    ''' <summary>
    ''' Clears the loaded entries and resets WInd, but IdentifyCount keeps its value, so the next
    ''' property access rebuilds an empty array at the old size.
    ''' </summary>
    Public Sub RecordDeleteAll(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        Record = Data.Exec("delete from I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber)
        WInd = 0
        DataIdentify = Nothing
    End Sub
    ''' <summary>
    ''' Removes every I4IIDP row of the design; used by ImportText before loading a file.
    ''' </summary>
    Public Sub RecordDeleteAllDesign(ByVal DesignId As Integer)
        Record = Data.Exec("delete from I4IIDP where IDDSGN = " & DesignId)
        WInd = 0
        DataIdentify = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the row from the database and then blanks the matching loaded entry so RecordUpdate
    ''' skips it.
    ''' </summary>
    Public Sub RecordDelete(ByVal DesignId As Integer, ByVal AreaNumber As Integer, ByVal CriteriaSel As Integer)
        Record = Data.Exec("delete from I4IIDP where IDDSGN = " & DesignId & " and IDARNR = " & AreaNumber & " and IDCRNR = " & CriteriaSel)
        ' The scan starts after the current WInd; entries at or before it are checked only after a
        ' match resets WInd to 0.
        Do While IdentifyCount > WInd
            WInd = WInd + 1
            If Id = DesignId AndAlso Number = AreaNumber AndAlso CriteriaSel = Criteria Then
                Id = 0
                Number = 0
                Criteria = 0
                Content = ""
                Format_Renamed = ""
                PageFrom = 0
                PageTo = 0
                LineFrom = 0
                LineTo = 0
                PosInLine = 0
                Oriented = ""
                ' After a match WInd goes back to 0, so the scan restarts from entry 1; the
                ' blanked entry now has design 0 and no longer matches a nonzero design.
                WInd = 0
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Writes entries 1 to count to the I4IIDP file in the temp folder as fixed-width lines of 168
    ''' characters.
    ''' </summary>
    Public Sub ExportText()
        Dim PathFile As String = ""
        Dim PrintText As String
        Dim StringId As New VB6.FixedLengthString(6)
        Dim StringNumber As New VB6.FixedLengthString(6)
        Dim StringCriteria As New VB6.FixedLengthString(6)
        Dim StringContent As New VB6.FixedLengthString(50)
        Dim StringFormat As New VB6.FixedLengthString(50)
        Dim StringPageFrom As New VB6.FixedLengthString(6)
        Dim StringPageTo As New VB6.FixedLengthString(6)
        Dim StringLineFrom As New VB6.FixedLengthString(6)
        Dim StringLineTo As New VB6.FixedLengthString(6)
        Dim StringPosInLine As New VB6.FixedLengthString(6)
        Dim StringOriented As New VB6.FixedLengthString(20)
        ' The path matches the one ImportText reads and then deletes.
        PathFile = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IIDP"
        ' File number 1 is used both here and in ImportText.
        FileOpen(1, PathFile, OpenMode.Output)
        WInd = 1
        Do While Not (IdentifyCount < WInd)
            ' Numbers are right-aligned in six characters and the padding spaces are turned into
            ' zeros, so 42 becomes 000042.
            StringId.Value = RSet(Id.ToString, StringId.Value.Length)
            StringId.Value = StringId.Value.Replace(" ", "0")
            StringNumber.Value = RSet(Number.ToString, StringNumber.Value.Length)
            StringNumber.Value = StringNumber.Value.Replace(" ", "0")
            StringCriteria.Value = RSet(Criteria.ToString, StringCriteria.Value.Length)
            StringCriteria.Value = StringCriteria.Value.Replace(" ", "0")
            ' Content keeps its leading spaces and loses trailing ones, while Format and Oriented
            ' are trimmed on both sides; the fixed-length strings then pad to 50, 50 and 20.
            StringContent.Value = Content.TrimEnd
            StringFormat.Value = Format_Renamed.Trim
            StringPageFrom.Value = RSet(PageFrom.ToString, StringPageFrom.Value.Length)
            StringPageFrom.Value = StringPageFrom.Value.Replace(" ", "0")
            StringPageTo.Value = RSet(PageTo.ToString, StringPageTo.Value.Length)
            StringPageTo.Value = StringPageTo.Value.Replace(" ", "0")
            StringLineFrom.Value = RSet(LineFrom.ToString, StringLineFrom.Value.Length)
            StringLineFrom.Value = StringLineFrom.Value.Replace(" ", "0")
            StringLineTo.Value = RSet(LineTo.ToString, StringLineTo.Value.Length)
            StringLineTo.Value = StringLineTo.Value.Replace(" ", "0")
            StringPosInLine.Value = RSet(PosInLine.ToString, StringPosInLine.Value.Length)
            StringPosInLine.Value = StringPosInLine.Value.Replace(" ", "0")
            StringOriented.Value = Oriented.Trim
            ' Offsets are 0 design, 6 area, 12 criteria, 18 content, 68 format, 118 page from, 124
            ' page to, 130 line from, 136 line to, 142 position and 148 orientation, the layout
            ' ImportText reads.
            PrintText = StringId.Value & StringNumber.Value & StringCriteria.Value & StringContent.Value & StringFormat.Value & StringPageFrom.Value & StringPageTo.Value & StringLineFrom.Value & StringLineTo.Value & StringPosInLine.Value & StringOriented.Value
            PrintLine(1, PrintText)
            WInd = WInd + 1
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Replaces the rows of design DsgId with the rows in the temp-folder file and then deletes the
    ''' file; without the file, it changes nothing.
    ''' </summary>
    Public Sub ImportText(ByVal DsgId As Integer)
        Dim PathFile As String = ""
        Files_Renamed = New Files
        PathFile = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IIDP"
        If Not Files_Renamed.FileExist(PathFile) Then
            Files_Renamed = Nothing
            Exit Sub
        End If
        ' The design's existing rows are removed before the file's rows are inserted, so the
        ' import replaces them rather than merging. The design taken here is DsgId.
        RecordDeleteAllDesign(DsgId)
        ' The array is reset and sized to 0..2, and each line goes through entry 1 alone, which is
        ' inserted at once, so nothing from the file stays loaded afterwards.
        DataIdentify = Nothing
        IdentifyCount = 2
        Dim InputText As String
        WInd = 1
        FileOpen(1, PathFile, OpenMode.Input)
        Do While Not EOF(1)
            InputText = LineInput(1)
            If InputText.Trim.Length > 0 Then
                ' Each row's design and area come from the file's first twelve characters, not
                ' from DsgId.
                Id = CInt(Fix(Val(InputText.Substring(0, 6))))
                Number = CInt(Fix(Val(InputText.Substring(6, 6))))
                ' Unlike the other numeric fields, criteria goes through Integer.Parse, so a
                ' non-numeric value here raises an exception and stops the import with the file
                ' still open.
                Criteria = Integer.Parse(InputText.Substring(12, 6))
                ' Content and format take the whole 50-character field, padding included, before
                ' AnyString processes them.
                Content = InputText.Substring(18, 50)
                Format_Renamed = InputText.Substring(68, 50)
                PageFrom = ValidateString.AnyNumber(InputText.Substring(118, 6))
                PageTo = ValidateString.AnyNumber(InputText.Substring(124, 6))
                LineFrom = ValidateString.AnyNumber(InputText.Substring(130, 6))
                LineTo = ValidateString.AnyNumber(InputText.Substring(136, 6))
                PosInLine = ValidateString.AnyNumber(InputText.Substring(142, 6))
                ' Orientation takes everything from offset 148 to the end of the line; a line
                ' shorter than 148 characters raises an exception in Substring.
                Oriented = ValidateString.AnyString(InputText.Substring(148))
                RecordInsert()
            End If
        Loop
        FileClose(1)
        ' The file is deleted after a full read, so a second import finds no file and returns
        ' before deleting any rows.
        Files_Renamed.FileDelete(PathFile)
        Files_Renamed = Nothing
    End Sub
End Class
''' <summary>
''' Holds one I4IIDP row; Identify keeps one instance per loaded row, with Id as the design and
''' Number as the area.
''' </summary>
Public Class IdentifyType
    Public Content As String
    Public Criteria As Integer
    Public Format_Renamed As String
    Public Id As Integer
    Public LineFrom As Integer
    Public LineTo As Integer
    Public Number As Integer
    Public Oriented As String
    Public PageFrom As Integer
    Public PageTo As Integer
    Public PosInLine As Integer
End Class
End Namespace
