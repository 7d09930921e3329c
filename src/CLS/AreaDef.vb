' Keeps the area rows of table I4IIHP for one design in an array of AreaType records, and moves
' them between the database, callers and a fixed-width text file. Read methods clear the array,
' count the matching rows, size the array through AreaCount, then walk a recordset and fill slot
' AreaIndex through the properties, starting at slot 1. Write methods take their values from the
' current slot, or loop over all slots, build SQL text and run it through DataLayer.Exec. The
' array, the cursor WInd and the recordset Record are shared by every method, so each call changes
' what the next one sees. Reads must come before property access, ExportText or RecordUpdate.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports PC_Designer.CLS

Namespace CLS
Public Class AreaDef


#Region "Variable"


    ''' <summary>
    ''' One area row. The read loops fill indexes 1 to AreaCount, so index 0 is only used when
    ''' AreaIndex is left at 0.
    ''' </summary>
    Public Class AreaType

        ''' <summary>
        ''' Filled from IHDSGN, so it holds the design id, not the area's own key. Number holds
        ''' IHARNR.
        ''' </summary>
        Public Id As Integer

        ''' <summary>
        ''' Filled from IHFIXL.
        ''' </summary>
        Public Lines As Integer
        Public Name As String
        Public Number As Integer
        ''' <summary>
        ''' Filled from IHPRNT. RecordReadParentFromCombo turns an area name into the number stored
        ''' here.
        ''' </summary>
        Public Parent As Integer
        Public PageFrom As Integer
        Public PageTo As Integer
        Public LineFrom As Integer
        Public LineTo As Integer
        Public LineOfPos As Integer
        ''' <summary>
        ''' This field and the page, line and IDFFMT fields come from the joined I4IIDP row. Only
        ''' RecordReadOneRecord and RecordCriteria fill them.
        ''' </summary>
        Public CriteriaNumber As Integer
        Public IDFFMT As String
        ''' <summary>
        ''' Filled from IDCRIX by RecordCriteria only.
        ''' </summary>
        Public AreaScan As String
    End Class


    ''' <summary>
    ''' Connected in the constructor and disconnected in Finalize, so every method can call Exec
    ''' without opening anything first.
    ''' </summary>
    Private Data As DataLayer
    Private DataArea() As AreaType
    Private Files_Renamed As Files
    ''' <summary>
    ''' One recordset reused by every query, insert and delete. Each call replaces what the previous
    ''' call left here.
    ''' </summary>
    Private Record As ADODB.Recordset
    Private ValidateString As StringManipulation
    ''' <summary>
    ''' Highest usable index of DataArea, which also bounds every slot loop.
    ''' </summary>
    Private WCountArea As Integer
    ''' <summary>
    ''' Cursor behind AreaIndex. No property checks it against the array bounds.
    ''' </summary>
    Private WInd As Integer
    ''' <summary>
    ''' Row count from the last read. CheckDefault also writes it.
    ''' </summary>
    Private WTotalRows As Integer

#End Region

#Region "Properties"
    ''' <summary>
    ''' Every property reads or writes the slot at AreaIndex and creates that slot on first touch,
    ''' so set AreaIndex before using any of them. String setters pass values through ValidateString.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            Id = DataArea(WInd).Id
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).Id = Value
        End Set
    End Property

    Public Property PageFrom() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            PageFrom = DataArea(WInd).PageFrom
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).PageFrom = Value
        End Set
    End Property


    Public Property PageTo() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            PageTo = DataArea(WInd).PageTo
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).PageTo = Value
        End Set
    End Property


    Public Property LineFrom() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            LineFrom = DataArea(WInd).LineFrom
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).LineFrom = Value
        End Set
    End Property

    Public Property LineTo() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            LineTo = DataArea(WInd).LineTo
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).LineTo = Value
        End Set
    End Property


    Public Property LineOfPos() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            LineOfPos = DataArea(WInd).LineOfPos
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).LineOfPos = Value
        End Set
    End Property
    Public Property IDFFMT() As String
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            IDFFMT = DataArea(WInd).IDFFMT
        End Get
        Set(ByVal Value As String)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).IDFFMT = ValidateString.AnyString(Value)
        End Set
    End Property

    Public Property AreaScan() As String
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            AreaScan = DataArea(WInd).AreaScan
        End Get
        Set(ByVal Value As String)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).AreaScan = ValidateString.AnyString(Value)
        End Set
    End Property


    Public Property CriteriaNumber() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            CriteriaNumber = DataArea(WInd).CriteriaNumber
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).CriteriaNumber = Value
        End Set
    End Property


    Public Property Number() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            Number = DataArea(WInd).Number
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).Number = Value
        End Set
    End Property


    Public Property Name() As String
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            Name = DataArea(WInd).Name
        End Get
        Set(ByVal Value As String)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).Name = ValidateString.AnyString(Value)
        End Set
    End Property


    Public Property Parent() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            Parent = DataArea(WInd).Parent
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).Parent = Value
        End Set
    End Property


    Public Property Lines() As Integer
        Get
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            Lines = DataArea(WInd).Lines
        End Get
        Set(ByVal Value As Integer)
            If DataArea(WInd) Is Nothing Then DataArea(WInd) = New AreaType
            DataArea(WInd).Lines = Value
        End Set
    End Property


    Public Property AreaCount() As Integer
        Get
            AreaCount = WCountArea
        End Get
        Set(ByVal Value As Integer)
            ' ReDim with N gives indexes 0 to N. For example, AreaCount = 3 gives four slots, and
            ' the loops use 1 to 3. A fresh array leaves every slot Nothing for the properties to
            ' fill lazily. A resize with Preserve keeps existing slots and creates only the last
            ' one.
            WCountArea = Value
            If DataArea Is Nothing Then
                ReDim DataArea(WCountArea)
            Else
                ReDim Preserve DataArea(WCountArea)
                If DataArea(WCountArea) Is Nothing Then DataArea(WCountArea) = New AreaType
            End If
        End Set
    End Property


    Public ReadOnly Property RowsTotal() As Integer
        Get
            RowsTotal = WTotalRows
        End Get
    End Property


    ''' <summary>
    ''' Setting an index above AreaCount makes the next property access fail on the array bounds.
    ''' After RecordDeleteAll clears the array, any access fails until AreaCount is set again.
    ''' </summary>
    Public Property AreaIndex() As Integer
        Get
            AreaIndex = WInd
        End Get
        Set(ByVal Value As Integer)
            WInd = Value
        End Set
    End Property

#End Region

#Region "Constructor and Destructor"

    'Default Constructor
    Public Sub New()
        ValidateString = New StringManipulation
        Data = New DataLayer
        Data.Connect()
    End Sub


    ' Destructor
    Protected Overrides Sub Finalize()
        ' Runs only when the garbage collector finalizes the object, so the connection closes at
        ' no fixed time.
        ValidateString = Nothing
        Data.DisConnect()
        Data = Nothing
    End Sub

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Loads every area of a design into slots 1 to N, ordered by IHARNR. CheckDefault runs first,
    ''' so the count includes area 0. For example, design 5 with areas 10 and 20 and no area 0 gets
    ''' area 0 inserted, the count is 3, and slots 1 to 3 hold areas 0, 10 and 20.
    ''' </summary>
    Public Sub RecordRead(ByVal DesignId As Integer)
        CheckDefault(DesignId)

        AreaIndex = 0

        ' Dropping the array makes the AreaCount setter take the fresh ReDim branch, so no slot
        ' from a previous read survives.
        DataArea = Nothing
        Record = Data.Exec("select count(I4IIHP.IHDSGN) From I4IIHP where I4IIHP.IHDSGN = " & CStr(DesignId))
        ' A nonzero count converts to True. On zero the array stays Nothing and only WTotalRows is
        ' reset.
        If CInt(Record.Fields(0).Value) Then

            AreaCount = CInt(Record.Fields(0).Value)
            ' Overwrites the value CheckDefault stored.
            WTotalRows = CInt(Record.Fields(0).Value)
            Record = Data.Exec("select IHDSGN, IHARNR,IHAREA,IHPRNT,IHFIXL From I4IIHP where I4IIHP.IHDSGN = " & CStr(DesignId) & " order by IHARNR")
            Record.MoveFirst()

            AreaIndex = 1
            While AreaCount >= AreaIndex

                Id = ValidateString.AnyNumber(Record.Fields(0).Value)
                Number = ValidateString.AnyNumber(Record.Fields(1).Value)
                Name = ValidateString.AnyString(Record.Fields(2).Value.ToString)

                Parent = ValidateString.AnyNumber(Record.Fields(3).Value.ToString)
                Lines = ValidateString.AnyNumber(Record.Fields(4).Value.ToString)

                Record.MoveNext()
                AreaIndex += 1
            End While
        Else
            WTotalRows = 0
        End If
    End Sub

    ''' <summary>
    ''' Loads one area and its detail fields into slot 1. The count is taken on I4IIHP alone, but
    ''' the data query left-joins I4IIDP, and only its first row is read even if several detail rows
    ''' match.
    ''' </summary>
    Public Sub RecordReadOneRecord(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        AreaIndex = 0
        DataArea = Nothing

        Record = Data.Exec("select count(IHDSGN) From I4IIHP where IHDSGN = " & DesignId & " and IHARNR = " & AreaNumber)
        ' With no row, slot 1 still exists through AreaCount = 1, so callers can read the
        ' properties and get defaults.
        If CInt(Record.Fields(0).Value) = 0 Then
            AreaIndex = 1
            AreaCount = 1
            WTotalRows = 0
            Return
        End If

        WTotalRows = CInt(Record.Fields(0).Value)

        ' LEFT JOIN returns the header even without a detail row. DBNull detail fields then reach
        ' AnyNumber and AnyString as empty strings through ToString.
        Record = Data.Exec("select IHDSGN, IHARNR,IHAREA,IHPRNT,IHFIXL,  I4IIDP.IDCRNR, I4IIDP.IDPAGF, I4IIDP.IDPAGT, I4IIDP.IDLINE,  I4IIDP.IDLINT,  I4IIDP.IDPOSL, I4IIDP.IDFFMT  From I4IIHP LEFT JOIN I4IIDP on I4IIHP.IHDSGN = I4IIDP.IDDSGN AND I4IIHP.IHARNR = I4IIDP.IDARNR where I4IIHP.IHDSGN = " & DesignId & " and I4IIHP.IHARNR = " & AreaNumber)
        Record.MoveFirst()
        AreaIndex = 1
        AreaCount = 1
        Id = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
        Number = ValidateString.AnyNumber(Record.Fields(1).Value.ToString)
        Name = ValidateString.AnyString(Record.Fields(2).Value.ToString)
        Parent = ValidateString.AnyNumber(Record.Fields(3).Value.ToString)
        Lines = ValidateString.AnyNumber(Record.Fields(4).Value.ToString)
        CriteriaNumber = ValidateString.AnyNumber(Record.Fields(5).Value.ToString)
        PageFrom = ValidateString.AnyNumber(Record.Fields(6).Value.ToString)
        PageTo = ValidateString.AnyNumber(Record.Fields(7).Value.ToString)
        LineFrom = ValidateString.AnyNumber(Record.Fields(8).Value.ToString)
        LineTo = ValidateString.AnyNumber(Record.Fields(9).Value.ToString)
        LineOfPos = ValidateString.AnyNumber(Record.Fields(10).Value.ToString)
        IDFFMT = ValidateString.AnyString(Record.Fields(11).Value.ToString)

    End Sub

    ''' <summary>
    ''' Loads one slot per joined row for one area, including AreaScan. The count uses the same LEFT
    ''' JOIN as the data query, so an area with three I4IIDP rows gives slots 1 to 3, and an area
    ''' with none still gives one slot.
    ''' </summary>
    Public Sub RecordCriteria(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        AreaIndex = 0
        DataArea = Nothing

        Record = Data.Exec("select count(IHDSGN)  From I4IIHP LEFT JOIN I4IIDP on I4IIHP.IHDSGN = I4IIDP.IDDSGN AND I4IIHP.IHARNR = I4IIDP.IDARNR where I4IIHP.IHDSGN = " & DesignId & " and I4IIHP.IHARNR = " & AreaNumber)
        If CInt(Record.Fields(0).Value) Then

            ' WTotalRows is not set on this branch, so it keeps the value from an earlier call.
            AreaCount = CInt(Record.Fields(0).Value)

            Record = Data.Exec("select IHDSGN, IHARNR,IHAREA,IHPRNT,IHFIXL,  I4IIDP.IDCRNR, I4IIDP.IDPAGF, I4IIDP.IDPAGT, I4IIDP.IDLINE,  I4IIDP.IDLINT,  I4IIDP.IDPOSL, I4IIDP.IDFFMT, I4IIDP.IDCRIX  From I4IIHP LEFT JOIN I4IIDP on I4IIHP.IHDSGN = I4IIDP.IDDSGN AND I4IIHP.IHARNR = I4IIDP.IDARNR where I4IIHP.IHDSGN = " & DesignId & " and I4IIHP.IHARNR = " & AreaNumber)
            Record.MoveFirst()

            AreaIndex = 1
            While AreaCount >= AreaIndex

                Id = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
                Number = ValidateString.AnyNumber(Record.Fields(1).Value.ToString)
                Name = ValidateString.AnyString(Record.Fields(2).Value.ToString)

                Parent = ValidateString.AnyNumber(Record.Fields(3).Value.ToString)
                Lines = ValidateString.AnyNumber(Record.Fields(4).Value.ToString)
                CriteriaNumber = ValidateString.AnyNumber(Record.Fields(5).Value.ToString)
                PageFrom = ValidateString.AnyNumber(Record.Fields(6).Value.ToString)
                PageTo = ValidateString.AnyNumber(Record.Fields(7).Value.ToString)
                LineFrom = ValidateString.AnyNumber(Record.Fields(8).Value.ToString)
                LineTo = ValidateString.AnyNumber(Record.Fields(9).Value.ToString)
                LineOfPos = ValidateString.AnyNumber(Record.Fields(10).Value.ToString)
                IDFFMT = ValidateString.AnyString(Record.Fields(11).Value.ToString)
                AreaScan = ValidateString.AnyString(Record.Fields(12).Value.ToString)

                Record.MoveNext()
                AreaIndex += 1
            End While
        Else
            AreaIndex = 1
            AreaCount = 1
            WTotalRows = 0
        End If
    End Sub

    ''' <summary>
    ''' Makes sure area number 0 exists for the design. When it is found, its count goes to
    ''' WTotalRows. When it is missing, a row named 'DEFAULT AREA' is inserted with parent 0 and 0
    ''' lines.
    ''' </summary>
    Private Sub CheckDefault(ByVal DesignId As Integer)

        Record = Data.Exec("select count(IHDSGN) From I4IIHP where IHDSGN = " & DesignId & " and IHARNR = 0")

        If CInt(Record.Fields(0).Value) > 0 Then
            WTotalRows = CInt(Record.Fields(0).Value)
            Return
        End If
        AreaIndex = 1

        Record = Data.Exec("Insert into I4IIHP (IHDSGN,IHARNR,IHAREA,IHPRNT,IHFIXL) values ( " & DesignId & ",0,'DEFAULT AREA',0,0)")

    End Sub
    ''' <summary>
    ''' Loads only Number and Name of every area, ordered by name. The other fields of each slot
    ''' keep the zero defaults of a new AreaType.
    ''' </summary>
    Public Sub RecordReadAllParent(ByVal DesignId As Integer)

        AreaIndex = 0
        DataArea = Nothing

        Record = Data.Exec("select count(IHARNR) From I4IIHP where IHDSGN = " & DesignId)
        If CInt(Record.Fields(0).Value) Then
            AreaCount = CInt(Record.Fields(0).Value)
            WTotalRows = CInt(Record.Fields(0).Value)

            Record = Data.Exec("select IHARNR, IHAREA From I4IIHP where IHDSGN = " & DesignId & " order by IHAREA ASC ")
            Record.MoveFirst()

            AreaIndex = 1

            While AreaCount >= AreaIndex

                Number = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
                Name = ValidateString.AnyString(Record.Fields(1).Value.ToString)

                Record.MoveNext()
                AreaIndex += 1
            End While
        Else
            AreaIndex = 1
            AreaCount = 1
            ' The count here is 0, so this sets WTotalRows to 0.
            WTotalRows = CInt(Record.Fields(0).Value)
        End If
    End Sub

    ''' <summary>
    ''' Looks up an area number by its exact name within the design. Quotes in the name are doubled
    ''' for the SQL literal. If no row matches it returns 0, which is also the number of the default
    ''' area. If several match, the first row returned wins.
    ''' </summary>
    Public Function RecordReadParentFromCombo(ByVal DesignId As Integer, ByVal AreaName As String) As Integer

        Dim Value As Integer = 0

        Record = Data.Exec("select IHARNR From I4IIHP where IHDSGN = " & DesignId & " and IHAREA = '" & Replace(AreaName, "'", "''") & "'")

        If Not (Record.EOF = True OrElse Record.BOF = True) Then
            Record.MoveFirst()
            Value = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
        End If
        RecordReadParentFromCombo = Value

    End Function

    ''' <summary>
    ''' Writes slot 1's Name, Parent and Lines to the given row. It expects RecordReadOneRecord or
    ''' similar to have filled slot 1, and it leaves Id and Number as they are.
    ''' </summary>
    Public Sub RecordUpdateOneRecord(ByVal DesignId As Integer, ByVal AreaNumber As Integer)

        AreaIndex = 1

        Record = Data.Exec("Update I4IIHP set IHAREA = '" _
            & Replace(Name, "'", "''") _
            & "', IHPRNT =" _
            & Parent _
            & ", IHFIXL=" _
            & Lines _
            & " where  IHDSGN = " _
            & DesignId _
            & " and IHARNR = " _
            & AreaNumber)

    End Sub

    ''' <summary>
    ''' Area numbers go up in steps of 10. With a largest number of 30 it returns 40. With no rows,
    ''' max gives NULL and it returns 10.
    ''' </summary>
    Public Function RetrieveNextID(ByVal DesignId As Integer) As Integer
        Record = Data.Exec("select max(IHARNR) From I4IIHP where I4IIHP.IHDSGN = " & CStr(DesignId))
        If Not IsDBNull(Record.Fields(0).Value) Then
            RetrieveNextID = CInt(Record.Fields(0).Value) + 10
        Else
            RetrieveNextID = 10
        End If
    End Function

    ''' <summary>
    ''' Refills the slots from a fresh query, but the loop bound is whatever AreaCount already
    ''' holds, so an earlier read must have sized the array. It returns a second recordset holding
    ''' only names, ordered by name.
    ''' </summary>
    Public Function RecordReadForCombo(ByVal DesignId As Integer) As ADODB.Recordset
        Record = Data.Exec("select IHDSGN, IHARNR,IHAREA,IHPRNT,IHFIXL From I4IIHP where I4IIHP.IHDSGN = " & CStr(DesignId) & " order by IHARNR")
        Record.MoveFirst()
        AreaIndex = 1
        While AreaCount >= AreaIndex
            Id = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)

            Number = ValidateString.AnyNumber(Record.Fields(1).Value.ToString)
            Name = ValidateString.AnyString(Record.Fields(2).Value.ToString)

            Parent = ValidateString.AnyNumber(Record.Fields(3).Value.ToString)
            Lines = ValidateString.AnyNumber(Record.Fields(4).Value.ToString)
            Record.MoveNext()
            AreaIndex += 1
        End While
        Return Data.Exec("select IHAREA From I4IIHP where I4IIHP.IHDSGN = " & CStr(DesignId) & " order by IHAREA")
    End Function

    ''' <summary>
    ''' Writes slots 1 to AreaCount, inserting each missing area and updating the rest. Slots
    ''' whose Id or Number is not above 0 are skipped, so area 0 is never written here.
    ''' </summary>
    Public Sub RecordUpdate()
        AreaIndex = 1
        While AreaCount >= AreaIndex

            If (Id <= 0) OrElse (Not (Number > 0)) Then
                AreaIndex += 1
                Continue While
            End If

            ' For each slot, Id and Number act as the design and area key. A zero count leads to
            ' an insert, any other count to an update.
            Record = Data.Exec("select COUNT(I4IIHP.IHDSGN) From I4IIHP where IHDSGN = " & Id & " and IHARNR = " & Number)
            If CInt(Record.Fields(0).Value) = 0 Then
                Record = Data.Exec("Insert into I4IIHP (IHDSGN,IHARNR,IHAREA,IHPRNT,IHFIXL) values ( " & Id & "," & Number & ",'" & Replace(Name, "'", "''") & "'," & Parent & "," & Lines & ")")
            Else
                Record = Data.Exec("Update I4IIHP set IHAREA = '" _
                & Replace(Name, "'", "''") & _
                "', IHPRNT =" & Parent _
                & ", IHFIXL=" & Lines _
                & " where I4IIHP.IHDSGN = " & Id _
                & " and I4IIHP.IHARNR = " & Number)
            End If

            AreaIndex += 1
        End While

    End Sub


    ''' <summary>
    ''' Inserts the slot at the current AreaIndex as it stands. No existence check is made first.
    ''' </summary>
    Public Sub RecordInsert()
        Record = Data.Exec("Insert into I4IIHP (IHDSGN,IHARNR,IHAREA,IHPRNT,IHFIXL) values ( " & Id & "," & Number & ",'" & Replace(Name, "'", "''") & "'," & Parent & "," & Lines & ")")

    End Sub

    ''' <summary>
    ''' The max runs over rows whose IHARNR equals AreaId, so it is either AreaId or NULL. If area
    ''' 20 exists it returns 30. If not it returns 0.
    ''' </summary>
    Public Function FindByDesignAreaNumber(ByVal DesignId As Integer, ByVal AreaId As Integer) As Integer
        FindByDesignAreaNumber = 0

        Record = Data.Exec("select max(I4IIHP.IHARNR) From I4IIHP where I4IIHP.IHDSGN = " & CStr(DesignId) & " and IHARNR = " & AreaId)
        If Not IsDBNull(Record.Fields(0).Value) Then
            FindByDesignAreaNumber = CInt(Record.Fields(0).Value) + 10
        Else
            FindByDesignAreaNumber = 0
        End If
    End Function

    ''' <summary>
    ''' Renumbers an area from AreaNumber to NewAreaNumber and writes slot 1's Name, Parent and
    ''' Lines in the same statement. Only I4IIHP is changed here.
    ''' </summary>
    Public Sub RecordUpdateOne(ByVal DesignId As Integer, ByVal AreaNumber As Integer, ByVal NewAreaNumber As Integer)
        AreaIndex = 1
        Record = Data.Exec("Update I4IIHP set IHAREA = '" _
                    & Replace(Name, "'", "''") _
                    & "', IHPRNT =" _
                    & Parent _
                    & ", IHFIXL=" _
                    & Lines _
                    & ", I4IIHP.IHARNR=" _
                    & NewAreaNumber _
                    & " where I4IIHP.IHDSGN = " _
                    & DesignId _
                    & " and I4IIHP.IHARNR = " _
                    & AreaNumber)
    End Sub

    ''' <summary>
    ''' Clears the array along with the rows, so AreaCount must be set again before any property is
    ''' used.
    ''' </summary>
    Public Sub RecordDeleteAll(ByVal DesignId As Integer)

        Record = Data.Exec("delete from I4IIHP where I4IIHP.IHDSGN = " & DesignId)

        AreaIndex = 0
        DataArea = Nothing

    End Sub
    ''' <summary>
    ''' After the delete, it moves forward from the current AreaIndex and blanks the fields of the
    ''' slot whose Id and Number match the deleted row.
    ''' </summary>
    Public Sub RecordDelete(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        Record = Data.Exec("delete from I4IIHP where I4IIHP.IHDSGN = " & DesignId & " and I4IIHP.IHARNR = " & AreaNumber)
        While AreaCount > AreaIndex
            AreaIndex += 1
            If Not (Id = DesignId AndAlso Number = AreaNumber) Then
                Continue While
            End If
            Id = 0
            Number = 0
            Name = ""
            Parent = 0
            Lines = 0
            AreaIndex = 0
        End While
    End Sub
    Public Sub ExportText()
        Dim FileName As String = ""
        Dim Buffer As String

        Dim IdText As New FixedLengthString(6)
        Dim NumberText As New FixedLengthString(6)
        Dim NameText As New FixedLengthString(20)
        Dim ParentText As New FixedLengthString(6)
        Dim LinesText As New FixedLengthString(6)

        ' ImportText reads the same path, which has no extension.
        FileName = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\" & "I4IIHP"

        ' File number 1 is fixed here and in ImportText, so the two cannot run at the same time.
        FileOpen(1, FileName, OpenMode.Output)

        AreaIndex = 1
        While AreaCount >= AreaIndex

            IdText.Value = RSet(Id.ToString, IdText.Value.Length)
            ' RSet pads on the left with spaces, and the spaces become zeros. ImportText reads
            ' these back with Val.
            IdText.Value = IdText.Value.Replace(" ", "0")

            NumberText.Value = RSet(Number.ToString, NumberText.Value.Length)
            NumberText.Value = NumberText.Value.Replace(" ", "0")

            ' FixedLengthString pads the name to 20 characters, which keeps the later columns at
            ' fixed offsets.
            NameText.Value = Name.Trim

            ParentText.Value = RSet(Parent.ToString, ParentText.Value.Length)
            ParentText.Value = ParentText.Value.Replace(" ", "0")

            LinesText.Value = RSet(Lines.ToString, LinesText.Value.Length)
            LinesText.Value = LinesText.Value.Replace(" ", "0")
            Buffer = IdText.Value & NumberText.Value & NameText.Value & ParentText.Value & LinesText.Value

            PrintLine(1, Buffer)
            AreaIndex += 1
        End While
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Reads the file written by ExportText and inserts one row per non-blank line. If the file is
    ''' absent it returns before any delete.
    ''' </summary>
    Public Sub ImportText(ByVal DsgId As Integer)
        Dim FileName As String = ""
        Dim Buffer As String
        Files_Renamed = New Files

        FileName = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\" & "I4IIHP"

        If Not Files_Renamed.FileExist(FileName) Then
            Files_Renamed = Nothing
            Return
        End If

        ' Rows of design DsgId are deleted before any line is read. Each imported row
        ' takes its design id from the first column of the file. If a line fails, the deleted rows
        ' stay gone and the lines already inserted stay in place.
        RecordDeleteAll(DsgId)

        DataArea = Nothing

        AreaIndex = 1
        ' Each line goes through slot 1 and is inserted at once by RecordInsert, so two slots, 0
        ' and 1, are enough.
        AreaCount = 2

        FileOpen(1, FileName, OpenMode.Input)
        While Not (EOF(1))
            Buffer = LineInput(1)
            If (Buffer.Trim.Length <= 0) Then
                Continue While
            End If

            ' The offsets 0, 6, 12, 32 and 38 match the column widths in ExportText. Val reads the
            ' leading digits, so 000020 becomes 20. A line shorter than 44 characters makes
            ' Substring throw.
            Id = CInt(Fix(Val(Buffer.Substring(0, 6))))
            Number = CInt(Fix(Val(Buffer.Substring(6, 6))))
            Name = Buffer.Substring(12, 20).Trim
            Parent = CInt(Fix(Val(Buffer.Substring(32, 6))))
            Lines = CInt(Fix(Val(Buffer.Substring(38, 6))))

            RecordInsert()
        End While
        FileClose(1)
        ' The file is removed only after every line is processed, so a second import finds nothing
        ' and returns early.
        Files_Renamed.FileDelete(FileName)
        Files_Renamed = Nothing
    End Sub

#End Region
End Class
End Namespace
