Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6


Namespace CLS
Public Class IdentifyFields
    ''' <summary>
    ''' Connects in the constructor and disconnects only in Finalize. Every query in the class goes
    ''' through this one connection.
    ''' </summary>
    Private Data As DataLayer
    ''' <summary>
    ''' Holds the recordset from the latest Data.Exec call. All read, count and write methods share
    ''' it, so each call replaces the previous result.
    ''' </summary>
    Private Record As ADODB.Recordset
    Private ValidateString As StringManipulation
    Private Files_Renamed As Files
    ''' <summary>
    ''' Upper bound of DataFieldId. The read loops fill slots 1 through this value and leave slot 0
    ''' unused.
    ''' </summary>
    Private WCountFieldId As Int32
    ''' <summary>
    ''' Current-row cursor. Every row property reads or writes DataFieldId(WInd), so callers set
    ''' FieldIdIndex before they use those properties.
    ''' </summary>
    Private WInd As Int32
    ''' <summary>
    ''' Result of the most recent count query, exposed through RowsTotal. It can differ from
    ''' FieldIdCount, which is forced to 1 when an area or field read finds no rows.
    ''' </summary>
    Private WTotalRows As Int32

    ''' <summary>
    ''' One entry per field row. Entries are created lazily by the property accessors. The array is
    ''' Nothing after any Erase until FieldIdCount is set again.
    ''' </summary>
    Private DataFieldId() As FieldIdType

    ''' <summary>
    ''' Members map to the I4IIFP columns in select order: IFDSGN, IFARNR, IFLINE, IFPOSS, IFPOSE,
    ''' IFFLDI, IFLNTH, IFFRAC, IFTYPE, IFFRMT, IFNAME. NewFieldID is never loaded from the table;
    ''' only RecordUpdate uses it, as the replacement IFFLDI.
    ''' </summary>
    Private Class FieldIdType
        Public DesignId As Int32
        Public AreaNumber As Int32
        Public Line As Int32
        Public PosStart As Int32
        Public PosEnd As Int32
        Public FieldId As Int32
        Public NewFieldID As Int32
        Public Length As Int32
        Public NumFraction As Int32
        Public TypeField As String
        Public FormatField As String
        Public FieldName As String
    End Class

    ''' <summary>
    ''' The row properties share one pattern: create the FieldIdType at WInd if it is missing, then
    ''' get or set its member. Access throws if the array is Nothing or WInd is past its upper
    ''' bound.
    ''' </summary>
    Public Property DesignId() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).DesignId
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).DesignId = Value
        End Set
    End Property

    Public Property AreaNumber() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).AreaNumber
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).AreaNumber = Value
        End Set
    End Property

    Public Property Line() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).Line
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).Line = Value
        End Set
    End Property

    ''' <summary>
    ''' This setter does not create the entry. The entry at WInd must already exist, for example
    ''' from an earlier property access. In the loaders, DesignId is assigned first and creates it.
    ''' </summary>
    Public Property PosStart() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).PosStart
        End Get
        Set(ByVal Value As Int32)
            DataFieldId(WInd).PosStart = Value
        End Set
    End Property

    Public Property PosEnd() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).PosEnd
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).PosEnd = Value
        End Set
    End Property

    Public Property FieldId() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).FieldId
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).FieldId = Value
        End Set
    End Property
    Public Property NewFieldId() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).NewFieldID
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).NewFieldID = Value
        End Set
    End Property
    Public Property Length() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).Length
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).Length = Value
        End Set
    End Property
    Public Property NumFraction() As Int32
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).NumFraction
        End Get
        Set(ByVal Value As Int32)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).NumFraction = Value
        End Set
    End Property
    Public Property TypeField() As String
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).TypeField
        End Get
        Set(ByVal Value As String)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).TypeField = Value
        End Set
    End Property

    Public Property FormatField() As String
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).FormatField
        End Get
        Set(ByVal Value As String)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).FormatField = Value
        End Set
    End Property

    Public Property FieldName() As String
        Get
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            Return DataFieldId(WInd).FieldName
        End Get
        Set(ByVal Value As String)
            If DataFieldId(WInd) Is Nothing Then
                DataFieldId(WInd) = New FieldIdType
            End If
            DataFieldId(WInd).FieldName = Value
        End Set
    End Property

    ''' <summary>
    ''' Resizes the array so its upper bound equals Value; for example, 3 gives slots 0 to 3. After
    ''' an Erase the array is Nothing, so plain ReDim is used. Otherwise ReDim Preserve keeps the
    ''' existing entries.
    ''' </summary>
    Public Property FieldIdCount() As Int32
        Get
            Return WCountFieldId
        End Get
        Set(ByVal Value As Int32)
            WCountFieldId = Value
            If DataFieldId Is Nothing Then
                ReDim DataFieldId(WCountFieldId)
            Else
                ReDim Preserve DataFieldId(WCountFieldId)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only moves the cursor. Nothing checks it against FieldIdCount.
    ''' </summary>
    Public Property FieldIdIndex() As Int32
        Get
            Return WInd
        End Get
        Set(ByVal Value As Int32)
            WInd = Value
        End Set
    End Property

    Public ReadOnly Property RowsTotal() As Int32
        Get
            Return WTotalRows
        End Get
    End Property

    ''' <summary>
    ''' Connects as soon as the object is built. The connection stays open for the object's whole
    ''' lifetime.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        ValidateString = New StringManipulation
        Data = New DataLayer
        Data.Connect()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ValidateString = Nothing
        ' Disconnects only when the finalizer runs.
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
    ''' Loads every field row of one design in two queries: a count, which sizes the array, then a
    ''' select ordered by area, line and field id. For example, a count of 3 gives slots 0 to 3, and
    ''' the loop fills indexes 1, 2 and 3. It stops at 4, which leaves FieldIdIndex past the upper
    ''' bound, so callers must reset it before using the row properties.
    ''' </summary>
    Public Sub RecordRead(ByVal DesignIDNumber As Int32)
        'returns an array with all the records
        FieldIdIndex = 0
        ' Makes the array Nothing so that the FieldIdCount setter below uses plain ReDim and drops
        ' any rows read earlier.
        Erase DataFieldId
        'get total number of records
        Record = Data.Exec("select count(I4IIFP.IFDSGN) From I4IIFP where I4IIFP.IFDSGN = " & DesignIDNumber)
        WTotalRows = Val(Record.Fields(0).Value)
        If Convert.ToInt32(Record.Fields(0).Value) = 0 Then
            FieldIdCount = 0
            ' With no rows, the array has only slot 0 and FieldIdIndex stays 0.
            Exit Sub
        End If
        'set working area
        FieldIdCount = Record.Fields(0).Value
        'get all the records
        Record = Data.Exec("select IFDSGN, IFARNR,IFLINE,IFPOSS,IFPOSE,IFFLDI,IFLNTH,IFFRAC,IFTYPE,IFFRMT,IFNAME  From I4IIFP where IFDSGN = " & DesignIDNumber & " order by IFARNR,IFLINE,IFFLDI")
        Record.MoveFirst()
        FieldIdIndex = 1
        ' The loop runs FieldIdCount times and does not test for end of recordset. It depends on
        ' the select returning at least as many rows as the separate count query reported.
        Do Until (FieldIdCount < FieldIdIndex)


            ' Assigning DesignId first creates the entry at the current index, which the PosStart
            ' setter below requires.
            DesignId = ValidateString.AnyNumber(Record.Fields(0).Value)
            AreaNumber = ValidateString.AnyNumber(Record.Fields(1).Value)
            Line = ValidateString.AnyNumber(Record.Fields(2).Value)
            PosStart = ValidateString.AnyNumber(Record.Fields(3).Value)
            PosEnd = ValidateString.AnyNumber(Record.Fields(4).Value)
            FieldId = ValidateString.AnyNumber(Record.Fields(5).Value)
            Length = ValidateString.AnyNumber(Record.Fields(6).Value)
            NumFraction = ValidateString.AnyNumber(Record.Fields(7).Value)
            TypeField = ValidateString.AnyString(Record.Fields(8).Value.ToString)
            FormatField = ValidateString.AnyString(Record.Fields(9).Value.ToString)
            FieldName = ValidateString.AnyString(Record.Fields(10).Value.ToString)
            Record.MoveNext()
            FieldIdIndex = FieldIdIndex + 1
        Loop

    End Sub

    ''' <summary>
    ''' Same two-query load as RecordRead, filtered to one area and ordered by field id only. With
    ''' no rows, FieldIdCount becomes 1 and no entries are loaded. Properties read at index 0 or 1
    ''' then return defaults, so callers detect an empty area through RowsTotal = 0 rather than
    ''' FieldIdCount.
    ''' </summary>
    Public Sub RecordReadForArea(ByVal DesignIDNumber As Int32, ByVal AreaId As Int32)
        'returns an array with all the records
        FieldIdIndex = 0
        Erase DataFieldId
        'get total number of records
        Record = Data.Exec("select count(I4IIFP.IFDSGN) From I4IIFP where I4IIFP.IFDSGN = " & DesignIDNumber & " and IFARNR = " & AreaId)
        WTotalRows = Val(Record.Fields(0).Value)

        If Convert.ToInt32(Record.Fields(0).Value) = 0 Then
            FieldIdCount = 1
        Else
            'set working area
            FieldIdCount = Record.Fields(0).Value
            'get all the records
            Record = Data.Exec("select IFDSGN, IFARNR,IFLINE,IFPOSS,IFPOSE,IFFLDI,IFLNTH,IFFRAC,IFTYPE,IFFRMT,IFNAME  From I4IIFP where IFDSGN = " & DesignIDNumber & " and IFARNR = " & AreaId & " order by IFFLDI")
            ' The select repeats the count's filter, so the loop below expects the two row counts
            ' to match.
            Record.MoveFirst()
            FieldIdIndex = 1
            Do Until (FieldIdCount < FieldIdIndex)
                DesignId = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
                AreaNumber = ValidateString.AnyNumber(Record.Fields(1).Value.ToString)
                Line = ValidateString.AnyNumber(Record.Fields(2).Value.ToString)
                PosStart = ValidateString.AnyNumber(Record.Fields(3).Value.ToString)
                PosEnd = ValidateString.AnyNumber(Record.Fields(4).Value.ToString)
                FieldId = ValidateString.AnyNumber(Record.Fields(5).Value.ToString)
                Length = ValidateString.AnyNumber(Record.Fields(6).Value.ToString)
                NumFraction = ValidateString.AnyNumber(Record.Fields(7).Value.ToString)
                TypeField = ValidateString.AnyString(Record.Fields(8).Value.ToString)
                FormatField = ValidateString.AnyString(Record.Fields(9).Value.ToString)
                FieldName = ValidateString.AnyString(Record.Fields(10).Value.ToString)
                Record.MoveNext()
                FieldIdIndex = FieldIdIndex + 1
            Loop

        End If
    End Sub

    ''' <summary>
    ''' Counts only. It updates WTotalRows but leaves the array and cursor untouched, so rows loaded
    ''' earlier stay usable.
    ''' </summary>
    Public Function RecordCountForArea(ByVal DesignIDNumber As Int32, ByVal AreaId As Int32) As Int32

        Record = Data.Exec("select count(I4IIFP.IFDSGN) From I4IIFP where I4IIFP.IFDSGN = " & DesignIDNumber & " and IFARNR = " & AreaId)
        WTotalRows = Val(Record.Fields(0).Value)

        RecordCountForArea = Record.Fields(0).Value

    End Function

    ''' <summary>
    ''' Loads the rows of one area with one field id. The count can exceed 1: RecordInsert's
    ''' duplicate check also compares IFLINE, so the same field id can exist on several lines. No
    ''' rows gives FieldIdCount 1 and RowsTotal 0, as in RecordReadForArea.
    ''' </summary>
    Public Sub RecordReadOneRecord(ByVal DesignIDNumber As Int32, ByVal AreaId As Int32, ByVal FId As Int32)
        'returns an array with all the records
        FieldIdIndex = 0
        Erase DataFieldId
        'get total number of records
        Record = Data.Exec("select count(I4IIFP.IFDSGN) From I4IIFP where I4IIFP.IFDSGN = " & DesignIDNumber & " and IFARNR = " & AreaId & " and IFFLDI = " & FId)
        WTotalRows = Val(Record.Fields(0).Value)
        If Convert.ToInt32(Record.Fields(0).Value) = 0 Then
            FieldIdCount = 1
        Else
            'set working area
            FieldIdCount = Record.Fields(0).Value
            'get all the records
            Record = Data.Exec("select IFDSGN, IFARNR,IFLINE,IFPOSS,IFPOSE,IFFLDI,IFLNTH,IFFRAC,IFTYPE,IFFRMT,IFNAME  From I4IIFP where IFDSGN = " & DesignIDNumber & " and IFARNR = " & AreaId & " and IFFLDI = " & FId)
            Record.MoveFirst()
            FieldIdIndex = 1
            Do Until (FieldIdCount < FieldIdIndex)


                DesignId = ValidateString.AnyNumber(Record.Fields(0).Value.ToString)
                AreaNumber = ValidateString.AnyNumber(Record.Fields(1).Value.ToString)
                Line = ValidateString.AnyNumber(Record.Fields(2).Value.ToString)
                PosStart = ValidateString.AnyNumber(Record.Fields(3).Value.ToString)
                PosEnd = ValidateString.AnyNumber(Record.Fields(4).Value.ToString)
                FieldId = ValidateString.AnyNumber(Record.Fields(5).Value.ToString)
                Length = ValidateString.AnyNumber(Record.Fields(6).Value.ToString)
                NumFraction = ValidateString.AnyNumber(Record.Fields(7).Value.ToString)
                TypeField = ValidateString.AnyString(Record.Fields(8).Value.ToString)
                FormatField = ValidateString.AnyString(Record.Fields(9).Value.ToString)
                FieldName = ValidateString.AnyString(Record.Fields(10).Value.ToString)
                Record.MoveNext()
                FieldIdIndex = FieldIdIndex + 1
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Next field id for an area, in steps of 10. With no rows it returns 10. With a maximum IFFLDI
    ''' of 30 it returns 40. With a NULL maximum it returns 10. It also erases the loaded array and
    ''' resets the cursor, so rows read before this call are gone.
    ''' </summary>
    Public Function RetrieveNextID(ByVal DesignId As Int32, ByVal AreaId As Int32) As Int32
        FieldIdIndex = 0
        Erase DataFieldId
        'get total number of records
        Record = Data.Exec("select count(I4IIFP.IFDSGN) From I4IIFP where I4IIFP.IFDSGN = " & DesignId & " and IFARNR = " & AreaId)
        WTotalRows = Val(Record.Fields(0).Value)
        If Convert.ToInt32(Record.Fields(0).Value) = 0 Then
            RetrieveNextID = 10
        Else
            Record = Data.Exec("select max(I4IIFP.IFFLDI) From I4IIFP where I4IIFP.IFDSGN = " & DesignId & " and IFARNR = " & AreaId)
            If IsDBNull(Record.Fields(0).Value) = False Then
                RetrieveNextID = Record.Fields(0).Value + 10
            Else
                RetrieveNextID = 10
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the row at the current index. FieldId, DesignId and AreaNumber locate the existing
    ''' I4IIFP row, and NewFieldId becomes its new IFFLDI. NewFieldId must be set first, even to the
    ''' same value as FieldId, because a fresh entry holds 0. The I4IDFP rows for the old field id
    ''' are renumbered as well.
    ''' </summary>
    Public Sub RecordUpdate()
        ' update Designer 
        Record = Data.Exec("update  I4IIFP set IFLINE = " & Line & ", IFPOSS = " & PosStart & ", IFPOSE = " & PosEnd & ", IFFLDI = " & NewFieldId & ", IFLNTH = " & Length & ", IFFRAC = " & NumFraction & ", IFTYPE = '" & ValidateString.AnyString(TypeField) & "', IFFRMT = '" & ValidateString.AnyString(FormatField) & "', IFNAME = '" & ValidateString.AnyString(FieldName) & "' where IFDSGN = " & DesignId & " and IFARNR = " & AreaNumber & " and IFFLDI = " & FieldId)

        ' update Output
        Record = Data.Exec("update  I4IDFP set DFFLDI = " & NewFieldId & ", DFSEQU=" & NewFieldId & " where DFDSGN = " & DesignId & " and DFARNR = " & AreaNumber & " and DFFLDI = " & FieldId)
    End Sub

    ''' <summary>
    ''' Inserts the row at the current index unless a row with the same design, area, line and field
    ''' id exists. A duplicate is skipped without any signal to the caller. The key includes IFLINE,
    ''' while update and delete match on field id without line.
    ''' </summary>
    Public Sub RecordInsert()
        Record = Data.Exec("select count(IFDSGN) From I4IIFP where IFDSGN = " & DesignId & " AND  IFARNR = " & AreaNumber & " AND  IFLINE = " & Line & " AND  IFFLDI = " & FieldId & ";")
        If Record.Fields(0).Value > 0 Then
        Else
            Record = Data.Exec("Insert into I4IIFP (IFDSGN,IFARNR,IFLINE,IFPOSS,IFPOSE,IFFLDI,IFLNTH,IFFRAC,IFTYPE,IFFRMT, IFNAME) values (" & DesignId & "," & AreaNumber & "," & Line & "," & PosStart & "," & PosEnd & "," & FieldId & "," & Length & "," & NumFraction & ",'" & ValidateString.AnyString(TypeField) & "','" & ValidateString.AnyString(FormatField) & "','" & ValidateString.AnyString(FieldName) & "')")
        End If
    End Sub

    ''' <summary>
    ''' After the delete and Erase, FieldIdCount still holds its old value but the array is Nothing.
    ''' FieldIdCount must be set again before any row property is used.
    ''' </summary>
    Public Sub RecordDeleteAll(ByVal DesignId As Int32)
        Record = Data.Exec("delete from I4IIFP where IFDSGN = " & DesignId)
        FieldIdIndex = 0
        Erase DataFieldId
    End Sub

    ''' <summary>
    ''' Clears the loaded rows in the same way as RecordDeleteAll, so the same precondition applies.
    ''' </summary>
    Public Sub RecordDeleteAllForArea(ByVal DesignId As Int32, ByVal AreaId As Int32)
        Record = Data.Exec("delete from I4IIFP where IFDSGN = " & DesignId & " and IFARNR = " & AreaId)
        FieldIdIndex = 0
        Erase DataFieldId
    End Sub

    ''' <summary>
    ''' Deletes every line of that field id in the area, because IFLINE is not part of the filter.
    ''' </summary>
    Public Sub RecordDeleteAllForField(ByVal DesignId As Int32, ByVal AreaId As Int32, ByVal FieldId As Int32)
        Record = Data.Exec("delete from I4IIFP where IFDSGN = " & DesignId & " and IFARNR = " & AreaId & " and IFFLDI = " & FieldId)
        FieldIdIndex = 0
        Erase DataFieldId
    End Sub

    ''' <summary>
    ''' Writes the rows already loaded by a read method to TempFolder\I4IIFP, one fixed-width line
    ''' per row. Numbers are right-aligned and zero-padded to widths 6, 6, 3, 3, 3, 6, 3 and 2,
    ''' followed by type (1), format (4) and name (30): 67 characters in all. File number 1 is used,
    ''' so no other file may be open on that number during the call.
    ''' </summary>
    Public Sub ExportText()
        Dim FileDest As String
        Dim TextLine As String
        Dim DesignIdValue As New FixedLengthString(6)
        Dim AreaNumberValue As New FixedLengthString(6)
        Dim LineValue As New FixedLengthString(3)
        Dim PosStartValue As New FixedLengthString(3)
        Dim PosEndValue As New FixedLengthString(3)
        Dim FieldIdValue As New FixedLengthString(6)
        Dim LengthValue As New FixedLengthString(3)
        Dim NumFractionValue As New FixedLengthString(2)
        Dim TypeFieldValue As New FixedLengthString(1)
        Dim FormatFieldValue As New FixedLengthString(4)
        Dim FieldNameValue As New FixedLengthString(30)
        ' FileOpen in Output mode creates the file or overwrites it.
        FileDest = GlobalVar.GetGlobalVar().MainFormDisplay.Param.TempFolder & "\I4IIFP"
        ' the records are written to the file I4IIFP
        FileOpen(1, FileDest, OpenMode.Output)
        FieldIdIndex = 1
        Do Until (FieldIdCount < FieldIdIndex)
            ' Value.Length is the fixed width, here 6. For DesignId 42, RSet gives "    42" and
            ' the Replace below gives "000042". RSet keeps only the leftmost characters when the
            ' text is longer than the width.
            DesignIdValue.Value = RSet(DesignId.ToString, DesignIdValue.Value.Length)
            DesignIdValue.Value = DesignIdValue.Value.Replace(" ", "0")
            AreaNumberValue.Value = RSet(AreaNumber.ToString, AreaNumberValue.Value.Length)
            AreaNumberValue.Value = AreaNumberValue.Value.Replace(" ", "0")
            LineValue.Value = RSet(Line.ToString, LineValue.Value.Length)
            LineValue.Value = LineValue.Value.Replace(" ", "0")
            PosStartValue.Value = RSet(PosStart.ToString, PosStartValue.Value.Length)
            PosStartValue.Value = PosStartValue.Value.Replace(" ", "0")
            PosEndValue.Value = RSet(PosEnd.ToString, PosEndValue.Value.Length)
            PosEndValue.Value = PosEndValue.Value.Replace(" ", "0")
            FieldIdValue.Value = RSet(FieldId.ToString, FieldIdValue.Value.Length)
            FieldIdValue.Value = FieldIdValue.Value.Replace(" ", "0")
            LengthValue.Value = RSet(Length.ToString, LengthValue.Value.Length)
            LengthValue.Value = LengthValue.Value.Replace(" ", "0")
            NumFractionValue.Value = RSet(NumFraction.ToString, NumFractionValue.Value.Length)
            NumFractionValue.Value = NumFractionValue.Value.Replace(" ", "0")
            ' FixedLengthString pads shorter text with spaces and truncates longer text. A
            ' FieldName of 35 characters is cut to its first 30.
            TypeFieldValue.Value = TypeField.Trim
            FormatFieldValue.Value = FormatField.Trim
            FieldNameValue.Value = FieldName.Trim
            TextLine = DesignIdValue.Value & AreaNumberValue.Value & LineValue.Value & PosStartValue.Value & PosEndValue.Value & FieldIdValue.Value & LengthValue.Value & NumFractionValue.Value & TypeFieldValue.Value & FormatFieldValue.Value & FieldNameValue.Value
            PrintLine(1, TextLine)
            FieldIdIndex = FieldIdIndex + 1
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Replaces all rows of design DsgId with the lines of TempFolder\I4IIFP, then deletes the
    ''' file. If the file is missing, nothing is deleted or inserted. Each row is inserted with the
    ''' design id read from its line, not DsgId, while the delete uses DsgId.
    ''' </summary>
    Public Sub ImportText(ByVal DsgId As Int32)
        Dim FileDest As String = ""
        Dim TextLine As String = ""

        Files_Renamed = New Files
        FileDest = GlobalVar.GetGlobalVar().MainFormDisplay.Param.TempFolder & "\I4IIFP"
        If (Files_Renamed.FileExist(FileDest)) = False Then
            Files_Renamed = Nothing
            Exit Sub
        End If

        ' Deleting first keeps RecordInsert's duplicate check from skipping rows that existed
        ' before the import.
        RecordDeleteAll(DsgId)

        Erase DataFieldId
        ' Slot 1 serves as a single scratch row. Each line overwrites it before RecordInsert reads
        ' it, so afterwards the array holds only the last line.
        FieldIdCount = 2

        FieldIdIndex = 1

        FileOpen(1, FileDest, OpenMode.Input)
        Do Until EOF(1)
            TextLine = LineInput(1)
            ' Blank and whitespace-only lines are skipped. Every other line must be at least 37
            ' characters long, or the Substring calls throw.
            If TextLine.Trim.Length <= 0 Then
            Else
                DesignId = ValidateString.AnyNumber(TextLine.Substring(0, 6))
                AreaNumber = ValidateString.AnyNumber(TextLine.Substring(6, 6))
                Line = ValidateString.AnyNumber(TextLine.Substring(12, 3))
                PosStart = ValidateString.AnyNumber(TextLine.Substring(15, 3))
                PosEnd = ValidateString.AnyNumber(TextLine.Substring(18, 3))
                FieldId = ValidateString.AnyNumber(TextLine.Substring(21, 6))
                Length = ValidateString.AnyNumber(TextLine.Substring(27, 3))
                NumFraction = ValidateString.AnyNumber(TextLine.Substring(30, 2))
                TypeField = ValidateString.AnyString(TextLine.Substring(32, 1))
                FormatField = ValidateString.AnyString(TextLine.Substring(33, 4))
                ' Takes everything from offset 37 to the end of the line, so the 30-character
                ' space-padded name written by ExportText arrives with its padding unless
                ' AnyString changes it.
                FieldName = ValidateString.AnyString(TextLine.Substring(37))
                RecordInsert()
            End If

        Loop

        FileClose(1)
        ' Reached only after every line was read and inserted. An exception in the loop leaves the
        ' file, and file number 1, open.
        Files_Renamed.FileDelete(FileDest)

        Files_Renamed = Nothing
    End Sub

End Class
End Namespace
