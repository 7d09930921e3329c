' Caches and maintains the I4IDFP rows that map areas and fields from a source design to target
' designs, reading them, often joined with I4IIFP for line order and names, into a 1-based array
' of private row objects. A caller sets the shared cursor index, then reads or writes the public
' properties, which all act on the slot at that index and create it on first touch. Read methods
' rebuild the array and the row count from scratch. Insert and update take their values from a
' slot, and delete methods empty the cache. ExportText and ImportText move cached rows to and from
' a fixed-width text file in the temp folder, the import replacing a design's rows line by line.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Namespace CLS
Public Class DesignerAreasFields
    ''' <summary>
    ''' One cached I4IDFP row. OutputFormat is created with each instance, so every slot owns its
    ''' own format object, whose ValueMember is what goes into DFOUTF. AreaName and XMLStructureName
    ''' are filled from the database only by RecordReadForDesign.
    ''' </summary>
    Private Class AreasFieldType
        Public SourceDesignID As Integer
        Public TargetDesignID As Integer
        Public AreaName As String
        Public AreaNumber As Integer
        Public FieldName As String
        Public FieldId As Integer
        Public SequenceN As Integer
        Public OutputFormat As New OutputFormatFieldClass
        Public IgnoreFlag As String
        Public BreakLine As String
        Public NBreaklines As Integer
        Public ColumnNum As Integer
        Public RepeatParent As String
        Public OnlyOneOcc As Integer
        Public XMLStructureID As Integer
        Public XMLStructureName As String
        Public StyleName As String
    End Class

    ''' <summary>
    ''' Opened in the constructor and used by every query; Exec returns the recordset kept in
    ''' Record.
    ''' </summary>
    Private Data As DataLayer
    ''' <summary>
    ''' Row cache, used from index 1; slot 0 exists after each ReDim but no read method fills it.
    ''' Slots stay Nothing until a property touches them.
    ''' </summary>
    Private DataAreasField() As AreasFieldType
    Dim ValidateString As StringManipulation
    ''' <summary>
    ''' Last recordset returned by Data.Exec; every query overwrites it, including those whose
    ''' result is only counted or ignored.
    ''' </summary>
    Private Record As ADODB.Recordset
    ''' <summary>
    ''' Number of usable slots, 1 to WCountAreasField; it is changed through AreasFieldCount so that
    ''' the array is resized with it.
    ''' </summary>
    Dim WCountAreasField As Integer
    ''' <summary>
    ''' Cursor into DataAreasField shared by every row property.
    ''' </summary>
    Dim WInd As Integer
    ''' <summary>
    ''' Row count from the last count query, exposed as RowsTotal; it can differ from
    ''' WCountAreasField, as in RecordReadForDesign.
    ''' </summary>
    Dim WTotalRows As Integer

    ''' <summary>
    ''' Every row property follows this pattern: it works on the slot at WInd and creates that slot
    ''' first if it is still Nothing, so reading an untouched slot returns defaults instead of
    ''' failing. The array itself must exist and WInd must lie within 0 to AreasFieldCount,
    ''' otherwise the access throws.
    ''' </summary>
    Public Property SourceDesignID() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            SourceDesignID = DataAreasField(WInd).SourceDesignID
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).SourceDesignID = Value
        End Set
    End Property
    Public Property TargetDesignID() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            TargetDesignID = DataAreasField(WInd).TargetDesignID
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).TargetDesignID = Value
        End Set
    End Property
    Public Property AreaName() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            AreaName = DataAreasField(WInd).AreaName
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).AreaName = Value
        End Set
    End Property
    Public Property AreaNumber() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            AreaNumber = DataAreasField(WInd).AreaNumber
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).AreaNumber = Value
        End Set
    End Property
    Public Property FieldName() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            FieldName = DataAreasField(WInd).FieldName
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).FieldName = Value
        End Set
    End Property
    Public Property FieldId() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            FieldId = DataAreasField(WInd).FieldId
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).FieldId = Value
        End Set
    End Property
    Public Property SequenceN() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            SequenceN = DataAreasField(WInd).SequenceN
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).SequenceN = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands back the slot's own format object, so writing OutputFormat.ValueMember, as
    ''' the read methods do, changes the cached row directly.
    ''' </summary>
    Public Property OutputFormat() As OutputFormatFieldClass
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            OutputFormat = DataAreasField(WInd).OutputFormat
        End Get
        Set(ByVal Value As OutputFormatFieldClass)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).OutputFormat = Value
        End Set
    End Property
    Public Property IgnoreFlag() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            IgnoreFlag = DataAreasField(WInd).IgnoreFlag
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).IgnoreFlag = Value
        End Set
    End Property
    Public Property BreakLine() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            BreakLine = DataAreasField(WInd).BreakLine
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).BreakLine = Value
        End Set
    End Property
    Public Property NBreaklines() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            NBreaklines = DataAreasField(WInd).NBreaklines
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).NBreaklines = Value
        End Set
    End Property
    Public Property ColumnNum() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            ColumnNum = DataAreasField(WInd).ColumnNum
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).ColumnNum = Value
        End Set
    End Property
    Public Property RepeatParent() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            RepeatParent = DataAreasField(WInd).RepeatParent
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).RepeatParent = Value
        End Set
    End Property
    Public Property OnlyOneOcc() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            OnlyOneOcc = DataAreasField(WInd).OnlyOneOcc
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).OnlyOneOcc = Value
        End Set
    End Property

    ''' <summary>
    ''' Zero means no structure: RecordInsert then leaves DFXMPS out of its column list and
    ''' RecordUpdateOne leaves the stored value unchanged.
    ''' </summary>
    Public Property XMLStructureID() As Integer
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            XMLStructureID = DataAreasField(WInd).XMLStructureID
        End Get
        Set(ByVal Value As Integer)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).XMLStructureID = Value
        End Set
    End Property
    Public Property XMLStructureName() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            XMLStructureName = DataAreasField(WInd).XMLStructureName
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).XMLStructureName = Value
        End Set
    End Property
    Public Property StyleName() As String
        Get
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            StyleName = DataAreasField(WInd).StyleName
        End Get
        Set(ByVal Value As String)
            If DataAreasField(WInd) Is Nothing Then DataAreasField(WInd) = New AreasFieldType
            DataAreasField(WInd).StyleName = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from AreasFieldCount because the two can disagree, for instance 0 here while
    ''' AreasFieldCount is 1 after a read that found nothing.
    ''' </summary>
    Public ReadOnly Property RowsTotal() As Integer
        Get
            RowsTotal = WTotalRows
        End Get
    End Property
    ''' <summary>
    ''' Setting the count resizes the array to indexes 0 to Value, so a count of 3 gives four slots
    ''' with 1 to 3 in use; Preserve keeps slots already filled and drops those above a smaller
    ''' count.
    ''' </summary>
    Public Property AreasFieldCount() As Integer
        Get
            AreasFieldCount = WCountAreasField
        End Get
        Set(ByVal Value As Integer)
            WCountAreasField = Value
            If DataAreasField Is Nothing Then
                ReDim DataAreasField(WCountAreasField)
            Else
                ReDim Preserve DataAreasField(WCountAreasField)
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check here; an index outside the array only fails once a row property is used.
    ''' </summary>
    Public Property AreasFieldIndex() As Integer
        Get
            AreasFieldIndex = WInd
        End Get
        Set(ByVal Value As Integer)
            WInd = Value
        End Set
    End Property
    ''' <summary>
    ''' Opens the connection once per object; every later method reuses it.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ValidateString = New StringManipulation
        Data = New DataLayer
        Data.Connect()
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        ValidateString = Nothing
        Data.DisConnect()
        Data = Nothing
    End Sub
    ''' <summary>
    ''' The connection closes only when the garbage collector finalizes this object, not when the
    ''' caller stops using it.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Loads every I4IDFP row of one source design, across all its target designs, that has a
    ''' matching I4IIFP field, sorted by target, area, field line and sequence. The count is read
    ''' first so the array can be sized before the rows are copied into slots 1 to count.
    ''' </summary>
    Public Sub RecordRead(ByVal DesignId As Integer)
        AreasFieldIndex = 0
        DataAreasField = Nothing
        ' The count uses the same join and WHERE as the row query below, so the loop bound equals
        ' the rows returned and the loop needs no EOF test.
        Record = Data.Exec("select count(I4IDFP.DFDSGN) From I4IIFP, I4IDFP " & "WHERE DFDSGN = " & DesignId & " AND (I4IDFP.DFARNR = I4IIFP.IFARNR) AND (I4IDFP.DFDSGN = I4IIFP.IFDSGN) AND (I4IIFP.IFFLDI = I4IDFP.DFFLDI)")
        If Record.Fields(0).Value <> 0 Then
            AreasFieldCount = CInt(Record.Fields(0).Value)
            WTotalRows = CInt(Record.Fields(0).Value)
            Record = Data.Exec("select DFDSGN,DFTDSG,DFARNR,DFFLDI,DFIGNR,DFBRKL,DFCLMN,DFOCC1,DFSEQU,DFNRBL,DFRPPR,DFSTYL,DFXMPS,DFOUTF " & " FROM I4IIFP, I4IDFP " & "WHERE DFDSGN = " & DesignId & " AND (I4IDFP.DFARNR = I4IIFP.IFARNR) AND (I4IDFP.DFDSGN = I4IIFP.IFDSGN) AND (I4IIFP.IFFLDI = I4IDFP.DFFLDI) order by DFDSGN,DFTDSG,DFARNR, IFLINE, DFSEQU")
            Record.MoveFirst()
            ' Filling starts at slot 1; each pass writes the current row into the slot at the
            ' cursor, then advances both the recordset and the cursor.
            AreasFieldIndex = 1
            Do While AreasFieldCount >= AreasFieldIndex
                ' Column indexes follow the SELECT list above; column 13 (DFOUTF) goes into the
                ' format object, while AreaName, FieldName and XMLStructureName are not set by
                ' this method.
                SourceDesignID = ValidateString.AnyNumber(Record.Fields(0).Value)
                TargetDesignID = ValidateString.AnyNumber(Record.Fields(1).Value)
                AreaNumber = ValidateString.AnyNumber(Record.Fields(2).Value)
                FieldId = ValidateString.AnyNumber(Record.Fields(3).Value)
                IgnoreFlag = ValidateString.AnyString(Record.Fields(4).Value.ToString())
                BreakLine = ValidateString.AnyString(Record.Fields(5).Value.ToString())
                ColumnNum = ValidateString.AnyNumber(Record.Fields(6).Value)
                OnlyOneOcc = ValidateString.AnyNumber(Record.Fields(7).Value)
                SequenceN = ValidateString.AnyNumber(Record.Fields(8).Value)
                NBreaklines = ValidateString.AnyNumber(Record.Fields(9).Value)
                RepeatParent = ValidateString.AnyString(Record.Fields(10).Value.ToString())
                StyleName = ValidateString.AnyString(Record.Fields(11).Value.ToString())
                XMLStructureID = ValidateString.AnyNumber(Record.Fields(12).Value)
                OutputFormat.ValueMember = ValidateString.AnyString(Record.Fields(13).Value.ToString())
                Record.MoveNext()
                AreasFieldIndex = AreasFieldIndex + 1
            Loop
        Else
            ' With no rows the count is 0, so ExportText writes no line.
            AreasFieldCount = 0
            WTotalRows = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns the distinct area numbers of one source and target design pair, each with its name
    ''' from I4IIHP through a correlated subquery. The cache is emptied as a side effect, so row
    ''' properties fail until a read method or an AreasFieldCount assignment rebuilds the array.
    ''' </summary>
    Public Function RecordAreaForAutoTree(ByVal DesignId As Integer, ByVal DesignOut As Integer) As ADODB.Recordset

        AreasFieldIndex = 0
        DataAreasField = Nothing


        Record = Data.Exec("select DISTINCT DFARNR, (SELECT IHAREA FROM I4IIHP WHERE IHARNR = DFARNR AND  IHDSGN=DFDSGN) as AreaName From I4IDFP where DFDSGN = " & DesignId & " and DFTDSG = " & DesignOut)

        Return Record
    End Function

    ''' <summary>
    ''' Same approach as RecordAreaForAutoTree one level down: the distinct field ids of one area
    ''' with their I4IIFP names, the cache again emptied.
    ''' </summary>
    Public Function RecordFieldsForAutoTree(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal areaNumber As Integer) As ADODB.Recordset

        AreasFieldIndex = 0
        DataAreasField = Nothing

        Record = Data.Exec("select DISTINCT DFFLDI, ( SELECT IFNAME FROM I4IIFP WHERE IFARNR = DFARNR  AND IFFLDI = DFFLDI AND IFDSGN = DFDSGN) as FieldName FROM I4IDFP where DFDSGN = " & DesignId & " and DFTDSG = " & DesignOut & " and DFARNR = " & areaNumber)
        Return Record
    End Function


    ''' <summary>
    ''' Loads the rows of one source and target design pair joined to I4IIFP, adding the XML
    ''' structure description and the area name through correlated subqueries, so these slots carry
    ''' names that RecordRead leaves unset.
    ''' </summary>
    Public Sub RecordReadForDesign(ByVal DesignId As Integer, ByVal DesignOut As Integer)

        AreasFieldIndex = 0
        DataAreasField = Nothing
        ' This count reads I4IDFP alone, while the rows below are joined to I4IIFP, so the two can
        ' differ. The EOF test in the loop stops it when the rows run out first, and the count then
        ' shrinks to the rows read.
        Record = Data.Exec("select count(DFDSGN) From I4IDFP " & "where DFDSGN = " & DesignId & " and DFTDSG = " & DesignOut)
        If Record.Fields(0).Value <> 0 Then
            AreasFieldCount = CInt(Record.Fields(0).Value)
            WTotalRows = CInt(Record.Fields(0).Value)
            Record = Data.Exec("select DFDSGN,DFTDSG,DFARNR,DFFLDI,DFIGNR,DFBRKL,DFCLMN,DFOCC1,DFSEQU,DFNRBL,DFRPPR,DFSTYL,DFXMPS,DFOUTF, " & _
                    "(SELECT XSDESC FROM I4IXSP WHERE XSID = DFXMPS and XSDSGN=DFDSGN) as XMLStructureName, " & _
                    "(SELECT IHAREA FROM I4IIHP WHERE IHDSGN = DFDSGN and IHARNR = DFARNR) as AreaName " & _
                    "FROM I4IIFP, I4IDFP " & _
                    "WHERE DFDSGN = " & DesignId & " and DFTDSG = " & DesignOut & _
                    " AND (I4IDFP.DFARNR = I4IIFP.IFARNR) AND (I4IDFP.DFDSGN = I4IIFP.IFDSGN) AND (I4IIFP.IFFLDI = I4IDFP.DFFLDI) order by DFDSGN,DFTDSG,DFARNR, IFLINE, DFSEQU")
            ' A nonzero I4IDFP count with no joined row ends in the Else below with an empty cache
            ' and count 0.
            If Not Record Is Nothing AndAlso Not Record.EOF Then
                Record.MoveFirst()
                AreasFieldIndex = 1
                Do While AreasFieldCount >= AreasFieldIndex AndAlso Not Record.EOF
                    ' Column 12 (DFXMPS) is selected but only the looked-up name in column 14 is
                    ' stored, so XMLStructureID stays 0 in these slots and RecordUpdateOne then
                    ' leaves DFXMPS as it is.
                    SourceDesignID = ValidateString.AnyNumber((Record.Fields(0).Value.ToString()))
                    TargetDesignID = ValidateString.AnyNumber(Record.Fields(1).Value.ToString())
                    AreaNumber = ValidateString.AnyNumber(Record.Fields(2).Value.ToString())
                    FieldId = ValidateString.AnyNumber(Record.Fields(3).Value.ToString())
                    IgnoreFlag = ValidateString.AnyString(Record.Fields(4).Value.ToString())
                    BreakLine = ValidateString.AnyString(Record.Fields(5).Value.ToString())
                    ColumnNum = ValidateString.AnyNumber(Record.Fields(6).Value.ToString())
                    OnlyOneOcc = ValidateString.AnyNumber(Record.Fields(7).Value.ToString())
                    SequenceN = ValidateString.AnyNumber(Record.Fields(8).Value.ToString())
                    NBreaklines = ValidateString.AnyNumber(Record.Fields(9).Value.ToString())
                    RepeatParent = ValidateString.AnyString(Record.Fields(10).Value.ToString())

                    StyleName = ValidateString.AnyString(Record.Fields(11).Value.ToString())

                    XMLStructureName = ValidateString.AnyString(Record.Fields(14).Value.ToString())
                    AreaName = ValidateString.AnyString(Record.Fields(15).Value.ToString())
                    OutputFormat.ValueMember = ValidateString.AnyString(Record.Fields(13).Value.ToString())
                    If Not Record.EOF() Then Record.MoveNext()
                    AreasFieldIndex = AreasFieldIndex + 1
                Loop
                ' RowsTotal keeps the I4IDFP count, so after this line it can be larger than
                ' AreasFieldCount.
                AreasFieldCount = AreasFieldIndex - 1
            Else
                AreasFieldCount = 0
                WTotalRows = 0
            End If
        Else
            ' With no rows the cache still gets slot 1 (count 1) and RowsTotal stays 0; callers
            ' detect the empty case by RowsTotal, not by AreasFieldCount.
            AreasFieldCount = 1
            WTotalRows = 0
        End If

    End Sub

    ''' <summary>
    ''' Loads the rows for one full key (source design, target design, area, field) without the
    ''' I4IIFP join, so count and rows come from the same table and filter and agree. As in
    ''' RecordReadForDesign, a miss leaves count 1 with RowsTotal 0.
    ''' </summary>
    Public Sub RecordReadOne(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal AreaNumber As Integer, ByVal FieldId As Integer)
        AreasFieldIndex = 0
        DataAreasField = Nothing

        Record = Data.Exec("select count(DFDSGN) From I4IDFP " & " where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut)
        If Record.Fields(0).Value <> 0 Then
            AreasFieldCount = CInt(Record.Fields(0).Value)
            WTotalRows = CInt(Record.Fields(0).Value)
            Dim str As String = "select DFDSGN,DFTDSG,DFARNR,DFFLDI,DFIGNR,DFBRKL,DFCLMN,DFOCC1,DFSEQU,DFNRBL,DFRPPR,DFSTYL,DFXMPS,DFOUTF " & _
            " From I4IDFP " & " where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut
            Record = Data.Exec(str)
            Record.MoveFirst()
            AreasFieldIndex = 1
            Do While AreasFieldCount >= AreasFieldIndex
                ' Column 12 is not read here either, so XMLStructureID stays 0 for a later
                ' RecordUpdateOne.
                SourceDesignID = ValidateString.AnyNumber(Record.Fields(0).Value.ToString())
                TargetDesignID = ValidateString.AnyNumber(Record.Fields(1).Value.ToString())
                AreaNumber = ValidateString.AnyNumber(Record.Fields(2).Value.ToString())
                FieldId = ValidateString.AnyNumber(Record.Fields(3).Value.ToString())
                IgnoreFlag = ValidateString.AnyString(Record.Fields(4).Value.ToString())
                BreakLine = ValidateString.AnyString(Record.Fields(5).Value.ToString())
                ColumnNum = ValidateString.AnyNumber(Record.Fields(6).Value.ToString())
                OnlyOneOcc = ValidateString.AnyNumber(Record.Fields(7).Value.ToString())
                SequenceN = ValidateString.AnyNumber(Record.Fields(8).Value.ToString())
                NBreaklines = ValidateString.AnyNumber(Record.Fields(9).Value.ToString())
                RepeatParent = ValidateString.AnyString(Record.Fields(10).Value.ToString())
                StyleName = ValidateString.AnyString(Record.Fields(11).Value.ToString())
                OutputFormat.ValueMember = ValidateString.AnyString(Record.Fields(13).Value.ToString())
                Record.MoveNext()
                AreasFieldIndex = AreasFieldIndex + 1
            Loop
        Else
            AreasFieldCount = 1
            WTotalRows = 0
        End If

    End Sub

    ''' <summary>
    ''' Counts rows for the full four-part key; besides answering, it stores the count in RowsTotal
    ''' and empties the cache, so any slots loaded before are lost.
    ''' </summary>
    Public Function RecordExist(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal AreaNumber As Integer, ByVal FieldId As Integer) As Boolean
        AreasFieldIndex = 0
        DataAreasField = Nothing

        Record = Data.Exec("select count(DFDSGN) From I4IDFP " & " where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut)
        If Record.Fields(0).Value = 0 Then
            RecordExist = False
            WTotalRows = 0
        Else
            RecordExist = True
            WTotalRows = CInt(Record.Fields(0).Value)
        End If

    End Function

    ''' <summary>
    ''' Writes only DFXMPS for one key, independent of the cache; the cursor is set to 1 but no slot
    ''' is read.
    ''' </summary>
    Public Overloads Sub UpdateForAutoTree(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal AreaNumber As Integer, ByVal FieldId As Integer, ByVal xmlStructureID As Integer)

        AreasFieldIndex = 1

        Dim Str As String = ""


        Str = "Update I4IDFP set DFXMPS = " & xmlStructureID & " where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut
        Record = Data.Exec(Str)

    End Sub

    ''' <summary>
    ''' Rewrites one I4IDFP row: every SET value comes from the slot at index 1, while the WHERE key
    ''' comes wholly from the arguments. Slot 1 must therefore exist, after a read or an
    ''' AreasFieldCount assignment, before this is called.
    ''' </summary>
    Public Overloads Sub RecordUpdateOne(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal AreaNumber As Integer, ByVal FieldId As Integer)
        AreasFieldIndex = 1
        Dim str As String = ""
        ' With XMLStructureID 0 the second statement leaves DFXMPS out, keeping the stored
        ' structure instead of writing 0; text values go through SqlText so embedded quotes stay
        ' inside their literals.
        If Not XMLStructureID = 0 Then
            str = "Update I4IDFP set DFIGNR = '" & SqlText(IgnoreFlag) & "', DFBRKL = '" & SqlText(BreakLine) & "', DFCLMN = " & ColumnNum & ", DFOCC1 = " & OnlyOneOcc & ", DFSEQU = " & SequenceN & ", DFNRBL = " & NBreaklines & ", DFRPPR = '" & SqlText(RepeatParent) & "', DFSTYL = '" & SqlText(StyleName) & "',  DFXMPS = " & XMLStructureID & ",  DFOUTF = '" & SqlText(OutputFormat.ValueMember) & "' where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut
        Else
            str = "Update I4IDFP set DFIGNR = '" & SqlText(IgnoreFlag) & "', DFBRKL = '" & SqlText(BreakLine) & "', DFCLMN = " & ColumnNum & ", DFOCC1 = " & OnlyOneOcc & ", DFSEQU = " & SequenceN & ", DFNRBL = " & NBreaklines & ", DFRPPR = '" & SqlText(RepeatParent) & "', DFSTYL = '" & SqlText(StyleName) & "',  DFOUTF = '" & SqlText(OutputFormat.ValueMember) & "' where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut
        End If
        Record = Data.Exec(str)

    End Sub

    ''' <summary>
    ''' Inserts the slot at the current cursor as a new I4IDFP row keyed by its SourceDesignID,
    ''' TargetDesignID, AreaNumber and FieldId, with text values quoted through SqlText.
    ''' </summary>
    Public Sub RecordInsert()

        Record = Data.Exec("select count(DFDSGN) From I4IDFP " & " where DFDSGN = " & SourceDesignID & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & TargetDesignID)
        ' An existing row with the same four-part key makes the insert a silent no-op, so
        ' duplicate lines or repeated calls leave the first row as it was.
        If Record.Fields(0).Value > 0 Then Exit Sub
        ' A zero sequence defaults to the field id and is written back to the slot, e.g. field 40
        ' with sequence 0 is stored with sequence 40.
        If SequenceN = 0 Then
            SequenceN = FieldId
        End If
        Dim str1 As String = ""
        ' Without an XML structure DFXMPS is left out of the column list, so this statement does
        ' not set that column at all.
        If XMLStructureID = 0 Then
            str1 = "insert into I4IDFP (DFDSGN,DFTDSG,DFARNR,DFFLDI,DFIGNR,DFBRKL,DFCLMN,DFOCC1,DFSEQU," & "DFNRBL,DFRPPR,DFSTYL,DFOUTF" & ") values ( " & SourceDesignID & "," & TargetDesignID & "," & AreaNumber & "," & FieldId & ",'" & SqlText(ValidateString.AnyString(IgnoreFlag)) & "','" & SqlText(ValidateString.AnyString(BreakLine)) & "'," & ColumnNum & "," & OnlyOneOcc & "," & SequenceN & "," & NBreaklines & ",'" & SqlText(ValidateString.AnyString(RepeatParent)) & "','" & SqlText(ValidateString.AnyString(StyleName)) & "','" & SqlText(ValidateString.AnyString(OutputFormat.ValueMember)) & "')"
        Else
            str1 = "insert into I4IDFP (DFDSGN,DFTDSG,DFARNR,DFFLDI,DFIGNR,DFBRKL,DFCLMN,DFOCC1,DFSEQU," & _
            "DFNRBL,DFRPPR,DFSTYL,DFXMPS," & _
            "DFOUTF " & ") values ( " & SourceDesignID & "," & TargetDesignID & "," & AreaNumber & "," & FieldId & ",'" & SqlText(ValidateString.AnyString(IgnoreFlag)) & "','" & SqlText(ValidateString.AnyString(BreakLine)) & "'," & ColumnNum & "," & OnlyOneOcc & "," & SequenceN & "," & NBreaklines & ",'" & SqlText(ValidateString.AnyString(RepeatParent)) & "','" & SqlText(ValidateString.AnyString(StyleName)) & "', " & XMLStructureID & ",'" & SqlText(ValidateString.AnyString(OutputFormat.ValueMember)) & "')"

        End If


        Record = Data.Exec(str1)
    End Sub
    ''' <summary>
    ''' Removes every mapping row of a source design for all targets and empties the cache;
    ''' ImportText calls it before inserting the file's lines.
    ''' </summary>
    Public Sub RecordDeleteAll(ByVal DesignId As Integer)
        Record = Data.Exec("delete from I4IDFP where DFDSGN = " & DesignId)
        AreasFieldIndex = 0
        DataAreasField = Nothing
    End Sub

    ''' <summary>
    ''' Returns 10 more than the given field id when I4IIFP has that field in the area, else 0: max
    ''' over no rows is NULL, which IsDBNull catches. E.g. an existing field 40 gives 50, a missing
    ''' one gives 0.
    ''' </summary>
    Public Function FindByDesignAreaNumberAndFieldID(ByVal DesignId As Integer, ByVal AreaId As Integer, ByVal fieldID As Integer) As Integer
        FindByDesignAreaNumberAndFieldID = 0
        Record = Data.Exec("select max(I4IIFP.IFFLDI) From I4IIFP where I4IIFP.IFDSGN = " & DesignId & " and IFARNR = " & AreaId & " and IFFLDI = " & fieldID)
        If Not IsDBNull(Record.Fields(0).Value) Then
            FindByDesignAreaNumberAndFieldID = CInt(Record.Fields(0).Value) + 10
        Else
            FindByDesignAreaNumberAndFieldID = 0
        End If

    End Function

    ''' <summary>
    ''' Each delete variant narrows the same DELETE by more key parts, then empties the cache and
    ''' resets the cursor, leaving the row properties unusable until a read rebuilds the array.
    ''' </summary>
    Public Sub RecordDeleteFromArea(ByVal DesignId As Integer, ByVal AreaNumber As Integer)
        Record = Data.Exec("delete from I4IDFP where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber)
        AreasFieldIndex = 0
        DataAreasField = Nothing
    End Sub
    ''' <summary>
    ''' DFTDSG is not in this filter, so the area and field are removed for every target design.
    ''' </summary>
    Public Sub RecordDeleteFromField(ByVal DesignId As Integer, ByVal AreaNumber As Integer, ByVal FieldId As Integer)
        Record = Data.Exec("delete from I4IDFP where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId)
        AreasFieldIndex = 0
        DataAreasField = Nothing
    End Sub
    ''' <summary>
    ''' Clears one source and target pair across all its areas.
    ''' </summary>
    Public Sub RecordDeleteFromOutDesign(ByVal DesignId As Integer, ByVal DesignOut As Integer)
        Record = Data.Exec("delete from I4IDFP where DFDSGN = " & DesignId & " and DFTDSG = " & DesignOut)
        AreasFieldIndex = 0
        DataAreasField = Nothing
    End Sub

    Public Sub RecordDeleteFromOutDesignArea(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal AreaNumber As Integer)
        Record = Data.Exec("delete from I4IDFP where DFDSGN = " & DesignId & " and DFTDSG = " & DesignOut & " and DFARNR = " & AreaNumber)
        AreasFieldIndex = 0
        DataAreasField = Nothing
    End Sub
    ''' <summary>
    ''' The full four-part key, the delete counterpart of RecordInsert and RecordUpdateOne.
    ''' </summary>
    Public Sub RecordDeleteOne(ByVal DesignId As Integer, ByVal DesignOut As Integer, ByVal AreaNumber As Integer, ByVal FieldId As Integer)
        Record = Data.Exec("delete from I4IDFP where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " AND DFFLDI = " & FieldId & " and DFTDSG = " & DesignOut)
        AreasFieldIndex = 0
        DataAreasField = Nothing
    End Sub
    ''' <summary>
    ''' Writes slots 1 to AreasFieldCount as one fixed-width line each to the I4IDFP file in the
    ''' temp folder, in the layout ImportText reads back. Numbers are right-aligned and zero-filled;
    ''' text fields are trimmed, then padded or cut to their FixedLengthString width.
    ''' </summary>
    Public Sub ExportText()
        Dim FilePath As String = ""
        Dim RecordToWriteString As String
        ' These widths fix the column positions that ImportText's Substring offsets depend on, so
        ' changing one means changing both.
        Dim sourceDesignText As New VB6.FixedLengthString(6)
        Dim targetDesignText As New VB6.FixedLengthString(3)
        Dim areaNumberText As New VB6.FixedLengthString(6)
        Dim fieldIdText As New VB6.FixedLengthString(6)
        Dim ignoreFlagText As New VB6.FixedLengthString(1)
        Dim breakLineText As New VB6.FixedLengthString(1)
        Dim columnNumText As New VB6.FixedLengthString(3)
        Dim onlyOneOccText As New VB6.FixedLengthString(2)
        Dim sequenceText As New VB6.FixedLengthString(6)
        Dim nBreaklinesText As New VB6.FixedLengthString(2)
        Dim repeatParentText As New VB6.FixedLengthString(1)
        Dim styleNameText As New VB6.FixedLengthString(10)

        ' The name has no extension and matches the one ImportText opens.
        FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IDFP"
        ' File number 1 is hard-coded; Output mode replaces any earlier export.
        FileOpen(1, FilePath, OpenMode.Output)
        AreasFieldIndex = 1
        Do While AreasFieldCount >= AreasFieldIndex
            ' RSet right-aligns within the width and the Replace turns the leading spaces into
            ' zeros, e.g. design 42 becomes 000042.
            sourceDesignText.Value = RSet(SourceDesignID.ToString(), sourceDesignText.Value.Length)
            sourceDesignText.Value = sourceDesignText.Value.Replace(" ", "0")

            targetDesignText.Value = RSet(TargetDesignID.ToString(), targetDesignText.Value.Length)
            targetDesignText.Value = targetDesignText.Value.Replace(" ", "0")

            areaNumberText.Value = RSet(AreaNumber.ToString(), areaNumberText.Value.Length)
            areaNumberText.Value = areaNumberText.Value.Replace(" ", "0")

            fieldIdText.Value = RSet(FieldId.ToString(), fieldIdText.Value.Length)
            fieldIdText.Value = fieldIdText.Value.Replace(" ", "0")

            ' A one-character field keeps only the first character of the trimmed flag and becomes
            ' a space when the flag is empty.
            ignoreFlagText.Value = IgnoreFlag.Trim

            breakLineText.Value = BreakLine.Trim

            columnNumText.Value = RSet(ColumnNum.ToString(), columnNumText.Value.Length)
            columnNumText.Value = columnNumText.Value.Replace(" ", "0")

            onlyOneOccText.Value = RSet(OnlyOneOcc.ToString(), onlyOneOccText.Value.Length)
            onlyOneOccText.Value = onlyOneOccText.Value.Replace(" ", "0")

            sequenceText.Value = RSet(SequenceN.ToString(), sequenceText.Value.Length)
            sequenceText.Value = sequenceText.Value.Replace(" ", "0")

            nBreaklinesText.Value = RSet(NBreaklines.ToString(), nBreaklinesText.Value.Length)
            nBreaklinesText.Value = nBreaklinesText.Value.Replace(" ", "0")

            repeatParentText.Value = RepeatParent.Trim

            styleNameText.Value = StyleName.Trim

            ' The line order differs from the variable order; zero-based character positions are
            ' source 0-5, target 6-8, area 9-14, field 15-20, sequence 21-26, ignore 27, break 28,
            ' break count 29-30, column 31-33, repeat 34, only-one 35-36, style 37-46, XML
            ' structure 47-52 and output format from 53. PadLeft and PadRight widen but never cut,
            ' so a longer value shifts or lengthens the line.
            RecordToWriteString = sourceDesignText.Value & targetDesignText.Value & areaNumberText.Value & fieldIdText.Value & sequenceText.Value & ignoreFlagText.Value & breakLineText.Value & nBreaklinesText.Value & columnNumText.Value & repeatParentText.Value & onlyOneOccText.Value & styleNameText.Value & XMLStructureID.ToString.PadLeft(6, "0"c) & OutputFormat.ValueMember.PadRight(6, " "c)
            PrintLine(1, RecordToWriteString)
            AreasFieldIndex = AreasFieldIndex + 1
        Loop
        FileClose(1)

    End Sub
    ''' <summary>
    ''' Created at the start of ImportText and released in its Finally block.
    ''' </summary>
    Dim Files_Renamed As Files
    ''' <summary>
    ''' Replaces the rows of design DsgId with the lines of the exported file, one RecordInsert per
    ''' nonblank line, and deletes the file afterwards whether or not the import succeeded. Rows are
    ''' inserted under the design number read from each line, not under DsgId.
    ''' </summary>
    Public Sub ImportText(ByVal DsgId As Integer)
        Dim FilePath As String = ""

        Files_Renamed = New Files
        Try
            FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IDFP"
            ' With no file nothing is deleted, so a missing export leaves the design's rows in
            ' place.
            If Not Files_Renamed.FileExist(FilePath) Then
                Exit Sub
            End If

            ' Deleting first makes the import a replacement; otherwise RecordInsert's duplicate
            ' check would skip lines whose key already exists.
            RecordDeleteAll(DsgId)
            DataAreasField = Nothing

            ' Every line is parsed into slot 1 and inserted from there; count 2 only makes the
            ' array large enough for that slot.
            AreasFieldIndex = 1
            AreasFieldCount = 2

            FileOpen(1, FilePath, OpenMode.Input)
            Do While Not (EOF(1))
                Dim RecordToRead As String = LineInput(1)
                If RecordToRead.Trim().Length > 0 Then
                    ' Offsets mirror the positions ExportText writes.
                    SourceDesignID = ValidateString.AnyNumber(RecordToRead.Substring(0, 6))
                    TargetDesignID = ValidateString.AnyNumber(RecordToRead.Substring(6, 3))
                    AreaNumber = ValidateString.AnyNumber(RecordToRead.Substring(9, 6))
                    FieldId = ValidateString.AnyNumber(RecordToRead.Substring(15, 6))
                    SequenceN = ValidateString.AnyNumber(RecordToRead.Substring(21, 6))
                    IgnoreFlag = ValidateString.AnyString(RecordToRead.Substring(27, 1))
                    BreakLine = ValidateString.AnyString(RecordToRead.Substring(28, 1))
                    ' Unlike its neighbours this value goes through Convert.ToInt32, so text that
                    ' does not parse as an integer throws and ends the whole import through the
                    ' rethrow below.
                    NBreaklines = Convert.ToInt32(ValidateString.AnyString(RecordToRead.Substring(29, 2)))
                    ColumnNum = ValidateString.AnyNumber(RecordToRead.Substring(31, 3))
                    RepeatParent = ValidateString.AnyString(RecordToRead.Substring(34, 1))
                    OnlyOneOcc = ValidateString.AnyNumber(RecordToRead.Substring(35, 2).Trim)
                    StyleName = ValidateString.AnyString(RecordToRead.Substring(37, 10))

                    XMLStructureID = ValidateString.AnyNumber(RecordToRead.Substring(47, 6).Trim)
                    ' A line shorter than 59 characters makes this Substring throw; the format
                    ' then falls back to empty instead of aborting the import.
                    Try
                        OutputFormat.ValueMember = ValidateString.AnyString(RecordToRead.Substring(53, 6).Trim)
                    Catch ex As Exception
                        OutputFormat.ValueMember = ""
                    End Try

                    ' RecordInsert reads the slot at the cursor, which is still 1 here.
                    RecordInsert()
                End If
            Loop

        Catch ex As Exception
            ' Rethrown unchanged so the caller sees the failure, while Finally still closes and
            ' removes the file.
            Throw
        Finally
            ' The file is closed and deleted on success and failure alike, so a failed import
            ' can't be rerun from the same file.
            If Files_Renamed.FileExist(FilePath) Then
                FileClose(1)
                Files_Renamed.FileDelete(FilePath)
            End If
            Files_Renamed = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes for use inside a quoted SQL literal, e.g. it's becomes it''s; numeric
    ''' values are concatenated without it.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
End Class
End Namespace
