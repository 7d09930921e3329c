' Reads, writes and exports the rows of table I4IODP for one design number (ODDSGN), each row
' keyed further by an output design position (ODTDSG). The constructor opens a DataLayer
' connection, and the finalizer closes it. Loaded rows sit in the DataDesign array from index 1
' upward. The scalar properties read and write the element at DesignIndex, so callers set
' DesignCount and DesignIndex before touching them. ExportText writes the loaded array to a
' fixed-width file in the temp folder, and ImportText reads that file back, replacing all rows for
' a design.
Imports Microsoft.VisualBasic.Compatibility

Namespace CLS
Public Class OutputDesign

#Region "System Function"

#Region "Initialize and Terminate"

    ''' <summary>
    ''' Creates the string helper and opens the database connection; every method below calls
    ''' Data.Exec, so both must exist before any query runs.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ValidateString = New StringManipulation
        Data = New DataLayer
        Data.Connect()
    End Sub
    ''' <summary>
    ''' Closes the connection opened at construction; it is called only from Finalize, so the
    ''' connection stays open until the garbage collector finalizes the object.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        ValidateString = Nothing
        Data.DisConnect()
        Data = Nothing
    End Sub
    Sub New()
        Call Class_Initialize_Renamed()
    End Sub
    Protected Overrides Sub Finalize()
        Call Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

#End Region

#Region "Variables"

    ''' <summary>
    ''' Backing value of DesignCount; it is also the upper bound that the array is sized to.
    ''' </summary>
    Private WCountOut As Integer
    ''' <summary>
    ''' Backing value of DesignIndex, the slot that all the per-row properties read and write.
    ''' </summary>
    Private WInd As Integer
    ''' <summary>
    ''' Row count from the last RecordRead or RecordReadOne, exposed by RowsTotal.
    ''' </summary>
    Private WTotalRows As Integer
    Private Data As DataLayer
    Private ValidateString As StringManipulation
    ''' <summary>
    ''' Shared recordset that every query overwrites, so a result must be used before the next
    ''' Data.Exec call.
    ''' </summary>
    Private Record As ADODB.Recordset
    Private Files_Renamed As Files

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' One-based buffer of rows; slot 0 is sized but not filled by the loaders or by ImportText.
    ''' </summary>
    Public DataDesign() As DesignType

    ''' <summary>
    ''' One I4IODP row: ODDSGN, ODSHRT, ODTDSG, ODXMID and ODDESC map to these fields in RecordRead.
    ''' </summary>
    Public Class DesignType
        Public InputDesign As Integer
        Public ShortName As String
        Public OutputDesignVar As Integer
        Public XMLStructureID As Integer
        Public Description As String
    End Class

    ''' <summary>
    ''' Each setter in this group creates the DesignType at the current slot on first use; only
    ''' ShortName also does so in its getter.
    ''' </summary>
    Public Property InputDesign() As Integer
        Get
            Return DataDesign(WInd).InputDesign
        End Get
        Set(ByVal Value As Integer)
            If DataDesign(WInd) Is Nothing Then
                DataDesign(WInd) = New DesignType
            End If
            DataDesign(WInd).InputDesign = Value
        End Set
    End Property
    Public Property ShortName() As String
        Get
            If DataDesign(WInd) Is Nothing Then
                DataDesign(WInd) = New DesignType
            End If
            Return DataDesign(WInd).ShortName
        End Get
        Set(ByVal Value As String)
            If DataDesign(WInd) Is Nothing Then
                DataDesign(WInd) = New DesignType
            End If
            DataDesign(WInd).ShortName = Value
        End Set
    End Property
    Public Property OutputDesign_Renamed() As Integer
        Get
            Return DataDesign(WInd).OutputDesignVar
        End Get
        Set(ByVal Value As Integer)
            If DataDesign(WInd) Is Nothing Then
                DataDesign(WInd) = New DesignType
            End If
            DataDesign(WInd).OutputDesignVar = Value
        End Set
    End Property
    Public Property XMLStructureID() As Integer
        Get
            Return DataDesign(WInd).XMLStructureID
        End Get
        Set(ByVal Value As Integer)
            If DataDesign(WInd) Is Nothing Then
                DataDesign(WInd) = New DesignType
            End If
            DataDesign(WInd).XMLStructureID = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return DataDesign(WInd).Description
        End Get
        Set(ByVal Value As String)
            If DataDesign(WInd) Is Nothing Then
                DataDesign(WInd) = New DesignType
            End If
            DataDesign(WInd).Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the count resizes DataDesign to upper bound Value, so a count of 3 gives slots 0 to
    ''' 3; Preserve keeps rows already loaded when the array exists.
    ''' </summary>
    Public Property DesignCount() As Integer
        Get
            Return WCountOut
        End Get
        Set(ByVal Value As Integer)
            WCountOut = Value
            If DataDesign Is Nothing Then
                ReDim DataDesign(WCountOut)
            Else
                ReDim Preserve DataDesign(WCountOut)
            End If
        End Set
    End Property
    Public Property DesignIndex() As Integer
        Get
            Return WInd
        End Get
        Set(ByVal Value As Integer)
            WInd = Value
        End Set
    End Property
    Public ReadOnly Property RowsTotal() As Integer
        Get
            Return WTotalRows
        End Get
    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' Doubles single quotes so text can sit inside a SQL string literal; for example, it's becomes
    ''' it''s.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    ''' <summary>
    ''' Loads every row of a design into DataDesign, ordered by position. CheckDefault runs first,
    ''' so a position-0 'DEFAULT' row is created if absent and is counted and loaded too.
    ''' </summary>
    Public Sub RecordRead(ByVal IDNumber As Integer)
        CheckDefault(IDNumber)
        Record = Data.Exec("select count(ODDSGN) From I4IODP where ODDSGN = " & IDNumber)

        WTotalRows = Record.Fields(0).Value
        ' With zero rows, DataDesign and DesignCount keep whatever an earlier call left there;
        ' only RowsTotal shows the empty result.
        If Record.Fields(0).Value = 0 Then
            Exit Sub
        Else
            DesignCount = Record.Fields(0).Value
        End If

        Record = Data.Exec("select ODDSGN, ODSHRT,ODTDSG,ODDESC,ODXMID From I4IODP where ODDSGN = " & IDNumber & " ORDER BY ODTDSG")
        DesignIndex = 1
        ' Walks slots 1 to DesignCount in step with the recordset, one MoveNext per slot, so slot
        ' n holds the nth row in ODTDSG order.
        Do While DesignCount >= DesignIndex
            InputDesign = ValidateString.AnyNumber(Record.Fields(0).Value)
            ShortName = ValidateString.AnyString(CType(Record.Fields(1).Value, String))
            OutputDesign_Renamed = ValidateString.AnyNumber(Record.Fields(2).Value)
            Description = ValidateString.AnyString(CType(Record.Fields(3).Value, String))
            XMLStructureID = ValidateString.AnyNumber(Record.Fields(4).Value)
            Record.MoveNext()
            DesignIndex += 1
        Loop
    End Sub
    ''' <summary>
    ''' Derives a next short-name number from the ODSHRT values. The loop runs DesignCount times,
    ''' the count set by the last load, and each pass overwrites the result, so only the last row
    ''' read decides it.
    ''' </summary>
    Public Function RecordNextShortName(ByVal IDNumber As Integer) As String
        Dim NextShortName As String = ""
        Dim MaxPosition As Integer
        Dim CodeSplit() As String
        Dim ForIndex As Integer

        Record = Data.Exec("select max(ODTDSG) From I4IODP where ODDSGN = " & IDNumber)
        ' A NULL max means the design has no rows, and the empty string is returned.
        If IsDBNull(Record.Fields(0).Value) = False Then
            MaxPosition = CType(Record.Fields(0).Value, Integer)
        Else
            Return NextShortName
        End If
        Record = Data.Exec("select ODSHRT From I4IODP where ODDSGN = " & IDNumber)
        ForIndex = 1
        Do While DesignCount >= ForIndex
            ' With one underscore the part after it is incremented, so ABC_3 gives 4. With two or
            ' more, the second part and the last part are added, so ABC_3_2 gives 3 + 2 = 5. A
            ' name without an underscore gives 1.
            If InStr(CType(Record.Fields(0).Value, String), "_") > 0 Then
                CodeSplit = Split(CType(Record.Fields(0).Value, String), "_")
                NextShortName = Val(CodeSplit(1)).ToString()
                If CodeSplit.Length > 2 Then
                    NextShortName = (Convert.ToInt32(NextShortName) + Convert.ToInt32(CodeSplit(CodeSplit.Length() - 1)))
                Else
                    NextShortName = (Val(CodeSplit(1)) + 1).ToString()
                End If
            Else
                NextShortName = (1).ToString
            End If
            Record.MoveNext()
            ForIndex += 1
        Loop
        Return NextShortName
    End Function

    ''' <summary>
    ''' Proposes the next position in steps of 10 above the current maximum: a maximum of 30 gives
    ''' 40, and a design with no rows gives 10. CheckDefault runs first, so position 0 exists and
    ''' the first proposal is 10.
    ''' </summary>
    Public Function RecordNextId(ByVal IDNumber As Integer) As Integer
        Dim MaxPosition As Integer
        CheckDefault(IDNumber)

        Record = Data.Exec("select max(ODTDSG) From I4IODP where ODDSGN = " & IDNumber)
        If IsDBNull(Record.Fields(0).Value) = False Then
            MaxPosition = CType(Record.Fields(0).Value, Integer) + 10
        Else
            MaxPosition = 10
        End If
        Return MaxPosition
    End Function

    ''' <summary>
    ''' Makes sure the design has a position-0 row. If missing, it is inserted with the short name
    ''' taken from the I4IDSP row of the same design, an empty short name when that design is
    ''' absent, description 'DEFAULT' and a NULL ODXMID.
    ''' </summary>
    Private Overloads Sub CheckDefault(ByVal IDNumber As Integer)
        Dim ShortNameDefault As String = ""
        Record = Data.Exec("select COUNT(ODTDSG) From I4IODP where ODDSGN = " & IDNumber & " and ODTDSG = 0")
        If Record.Fields(0).Value = 0 Then
            Record = Data.Exec("select DSDSGN,DSSHRT,DSDESC From I4IDSP where DSDSGN = " & IDNumber)
            If Record.BOF = True OrElse Record.EOF = True Then
            Else
                ShortNameDefault = ValidateString.AnyString(CType(Record.Fields(1).Value, String))
            End If
            Record = Data.Exec("Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG,ODXMID) values (" & IDNumber & ",'" & SqlText(ShortNameDefault) & "','DEFAULT',0,null)")
        End If
    End Sub

    ''' <summary>
    ''' Loads only the row at one position into slot 1. Unlike RecordRead, it does not run
    ''' CheckDefault.
    ''' </summary>
    Public Sub RecordReadOne(ByVal IDNumber As Integer, ByVal OutputDesign As Integer)
        Record = Data.Exec("select count(ODDSGN) From I4IODP where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign)

        ' Val and Fix turn the count field into an Integer for RowsTotal; the comparison below
        ' still uses the raw field.
        WTotalRows = CInt(Fix(Val(Record.Fields(0).Value)))
        If Record.Fields(0).Value = 0 Then
            Exit Sub
        Else
            DesignCount = Record.Fields(0).Value
        End If

        Record = Data.Exec("select ODDSGN, ODSHRT,ODTDSG,ODDESC,ODXMID From I4IODP where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign)
        DesignIndex = 1
        Do While DesignCount >= DesignIndex
            InputDesign = ValidateString.AnyNumber(Record.Fields(0).Value)
            ShortName = ValidateString.AnyString(CType(Record.Fields(1).Value, String))
            OutputDesign_Renamed = ValidateString.AnyNumber(Record.Fields(2).Value)
            Description = ValidateString.AnyString(CType(Record.Fields(3).Value, String))
            XMLStructureID = ValidateString.AnyNumber(Record.Fields(4).Value)
            Record.MoveNext()
            DesignIndex += 1
        Loop
    End Sub
    ''' <summary>
    ''' Returns True when any row of the design already uses the given short name, exact text match
    ''' after quote escaping.
    ''' </summary>
    Public Function CheckShortName(ByVal IDNumber As Integer, ByVal ShortNameChk As String) As Boolean
        Record = Data.Exec("select count(ODDSGN) From I4IODP where ODDSGN = " & IDNumber & " and ODSHRT ='" & SqlText(ShortNameChk) & "'")
        If Record.Fields(0).Value = 0 Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Inserts the current slot as a new row. An XMLStructureID of 0 leaves ODXMID out of the
    ''' column list, so no value is supplied for it.
    ''' </summary>
    Public Sub RecordInsert()
        Dim SQL As String = ""
        If XMLStructureID = 0 Then
            SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(Description) & "'," & OutputDesign_Renamed & ")"
        Else
            SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG,ODXMID) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(Description) & "', " & OutputDesign_Renamed & " , " & XMLStructureID & ")"

        End If
        Record = Data.Exec(SQL)
    End Sub
    ''' <summary>
    ''' Builds the same statement as RecordInsert, differing only in spacing within the SQL text.
    ''' </summary>
    Public Sub RecordInsertOne()
        Dim SQL As String = ""
        If XMLStructureID = 0 Then
            SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(Description) & "'," & OutputDesign_Renamed & ")"
        Else
            SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG,ODXMID) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(Description) & "'," & OutputDesign_Renamed & "," & XMLStructureID & ")"

        End If
        Record = Data.Exec(SQL)
    End Sub
    ''' <summary>
    ''' Inserts the current slot using ShortName as both ODSHRT and ODDESC. It returns 1 when
    ''' Data.Exec hands back a recordset object and 0 when it returns Nothing.
    ''' </summary>
    Public Function RecordInsertOneForNewXMLStructure() As Integer
        Dim SQL As String = ""
        If XMLStructureID = 0 Then
            SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(ShortName) & "'," & OutputDesign_Renamed & ")"
        Else
            SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG,ODXMID) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(ShortName) & "'," & OutputDesign_Renamed & "," & XMLStructureID & ")"

        End If
        Record = Data.Exec(SQL)
        If Record Is Nothing Then
            Return 0
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Rewrites the short name, description and XML link of one existing row. An XMLStructureID of
    ''' 0 is written as NULL, clearing any earlier link.
    ''' </summary>
    Public Sub RecordUpdateOne(ByVal IDNumber As Integer, ByVal OutputDesign As Integer)
        Dim SQL As String = ""
        If XMLStructureID <> 0 Then
            SQL = "Update I4IODP set ODSHRT = '" & SqlText(ShortName) & "',  ODDESC = '" & SqlText(Description) & "',  ODXMID = " & XMLStructureID & " where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign
        Else
            SQL = "Update I4IODP set ODSHRT = '" & SqlText(ShortName) & "',  ODDESC = '" & SqlText(Description) & "', ODXMID = NULL  where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign
        End If
        Record = Data.Exec(SQL)
    End Sub
    ''' <summary>
    ''' Like RecordUpdateOne, but it leaves ODDESC as it was.
    ''' </summary>
    Public Sub RecordUpdateOneForNewXMLStructure(ByVal IDNumber As Integer, ByVal OutputDesign As Integer)
        Dim SQL As String = ""
        If XMLStructureID <> 0 Then
            SQL = "Update I4IODP set ODSHRT = '" & SqlText(ShortName) & "',  ODXMID = " & XMLStructureID & " where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign
        Else
            SQL = "Update I4IODP set ODSHRT = '" & SqlText(ShortName) & "', ODXMID = NULL  where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign
        End If
        Record = Data.Exec(SQL)
    End Sub
    ''' <summary>
    ''' Updates the row at this design and position if one exists, otherwise inserts it. The insert
    ''' branch takes the design number from the InputDesign property, not from IDNumber, so the
    ''' current slot must already carry it.
    ''' </summary>
    Public Sub RecordUpdate(ByVal IDNumber As Integer, ByVal OutputDesign As Integer)
        Record = Data.Exec("select COUNT(ODDSGN) From I4IODP where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign)
        If Not Record.BOF AndAlso Not Record.EOF AndAlso CInt(Record.Fields(0).Value) > 0 Then
            Dim SQL As String = ""
            If XMLStructureID <> 0 Then
                SQL = "Update I4IODP set ODSHRT = '" & SqlText(ShortName) & "',  ODDESC = '" & SqlText(Description) & "',  ODTDSG = " & OutputDesign & ", ODXMID = " & XMLStructureID & " where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign
            Else
                SQL = "Update I4IODP set ODSHRT = '" & SqlText(ShortName) & "',  ODDESC = '" & SqlText(Description) & "',  ODTDSG = " & OutputDesign & ", ODXMID = NULL  where ODDSGN = " & IDNumber & " and ODTDSG = " & OutputDesign
            End If
            Record = Data.Exec(SQL)
        Else
            Dim SQL As String = ""
            If XMLStructureID <> 0 Then
                SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG,ODXMID) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(Description) & "'," & OutputDesign & "," & XMLStructureID & ")"
            Else
                SQL = "Insert Into I4IODP ( ODDSGN,ODSHRT,ODDESC,ODTDSG) values (" & InputDesign & ",'" & SqlText(ShortName) & "','" & SqlText(Description) & "'," & OutputDesign & ")"
            End If
            Record = Data.Exec(SQL)
        End If
    End Sub
    ''' <summary>
    ''' Removes every row of the design, including the position-0 default row.
    ''' </summary>
    Public Sub RecordDelete(ByVal IDNumber As Integer)
        Record = Data.Exec("Delete from I4IODP where ODDSGN=" & IDNumber)
    End Sub
    Public Sub RecordDeleteOne(ByVal IDNumber As Integer, ByVal OutputDesign As Integer)
        Record = Data.Exec("Delete from I4IODP where ODDSGN=" & IDNumber & " and ODTDSG = " & OutputDesign)
    End Sub


    ''' <summary>
    ''' Writes slots 1 to DesignCount as fixed-width lines in the form design(6), short name(10),
    ''' position(3), description(50), XML id. For example, design 42 at position 5 begins with
    ''' 000042, then the padded name, then 005.
    ''' </summary>
    Public Sub ExportText()
        Dim FileSpec As String = ""
        Dim NewRecord As String


        Dim InputDesignTemp As New VB6.FixedLengthString(6)
        Dim ShortNameTemp As New VB6.FixedLengthString(10)
        Dim OutputDesignTemp As New VB6.FixedLengthString(3)
        Dim DescriptionTemp As New VB6.FixedLengthString(50)

        FileSpec = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IODP"
        FileOpen(1, FileSpec, OpenMode.Output)
        DesignIndex = 1
        Do While DesignCount >= DesignIndex
            ' RSet right-aligns the number in the six-character field, and the spaces are then
            ' turned into zeros: 42 becomes 000042.
            InputDesignTemp.Value = RSet(InputDesign.ToString, InputDesignTemp.Value.Length)
            InputDesignTemp.Value = InputDesignTemp.Value.Replace(" ", "0")

            ' The fixed-length string pads the trimmed name with spaces to 10 characters and cuts
            ' longer names, keeping the column offsets that ImportText relies on.
            ShortNameTemp.Value = ShortName.Trim
            OutputDesignTemp.Value = RSet(OutputDesign_Renamed.ToString(), OutputDesignTemp.Value.Length)
            OutputDesignTemp.Value = OutputDesignTemp.Value.Replace(" ", "0")
            DescriptionTemp.Value = Description.Trim


            ' PadLeft only pads, so an XML id of 7 becomes 007 while ids over three digits keep
            ' all their digits; ImportText reads from offset 69 to the line end for that reason.
            NewRecord = InputDesignTemp.Value & ShortNameTemp.Value & OutputDesignTemp.Value & DescriptionTemp.Value & XMLStructureID.ToString.PadLeft(3, "0"c)
            PrintLine(1, NewRecord)
            DesignIndex += 1
        Loop
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Replaces all rows of the given design with the lines of the exported file, then deletes the
    ''' file. If the file is absent, nothing is changed.
    ''' </summary>
    Public Sub ImportText(ByVal DsgnID As Integer)
        Dim FileSpec As String = ""
        Dim NewRecord As String
        Files_Renamed = New Files()
        FileSpec = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IODP"
        If Files_Renamed.FileExist(FileSpec) = False Then
            Files_Renamed = Nothing
            Exit Sub
        End If

        ' The existing rows are deleted before reading begins, so a failure partway through the
        ' file leaves the design with only the lines already inserted.
        RecordDelete(DsgnID)
        DesignIndex = 1
        ' Only slot 1 is used: each line fills it and RecordInsert writes it at once; the count of
        ' 2 just makes sure the slot exists.
        DesignCount = 2

        FileOpen(1, FileSpec, OpenMode.Input)
        Do While Not EOF(1)
            NewRecord = LineInput(1)
            ' Blank lines are skipped. Other lines must be at least 69 characters long, as
            ' ExportText writes them, because the Substring offsets assume that layout.
            If NewRecord.Trim.Length > 0 Then
                ' Each row is inserted with the design number stored in the file, not DsgnID, so
                ' the file must belong to the design that was just deleted.
                InputDesign = ValidateString.AnyNumber(NewRecord.Substring(0, 6))
                ShortName = ValidateString.AnyString(NewRecord.Substring(6, 10))
                OutputDesign_Renamed = ValidateString.AnyNumber(NewRecord.Substring(16, 3))
                Description = ValidateString.AnyString(NewRecord.Substring(19, 50).Trim)
                XMLStructureID = ValidateString.AnyNumber(NewRecord.Substring(69))
                RecordInsert()
            End If
        Loop
        FileClose(1)
        Files_Renamed.FileDelete(FileSpec)
        Files_Renamed = Nothing
    End Sub

#End Region

End Class
End Namespace
