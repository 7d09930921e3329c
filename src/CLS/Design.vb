' Keeps one I4IDSP row (id, short name, description) in memory and moves it between the database,
' combo-box lists and a fixed-width text file in the temp folder. The constructor opens a
' DataLayer connection that every query method uses, and finalization disconnects it. RecordRead
' fills the in-memory row, the properties edit it, and RecordUpdate, RecordInsert and ExportText
' write it out. ImportText reads the file back, replaces each row it names, clears six related
' tables for the last imported id and deletes the file.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Namespace CLS
Public Class Design

    Private Class DesignType
        Public Id As Integer
        Public Description As String = ""
        Public ShortName As String = ""
    End Class

    Private Data As DataLayer
    Private DataDesign As DesignType
    Private Files As Files
    Private Record As ADODB.Recordset
    Private ValidateString As StringManipulation

    Public Sub New()
        Class_Initialize()
    End Sub

    ''' <summary>
    ''' Each property recreates DataDesign if it is Nothing, so a read then returns 0 or an empty
    ''' string instead of failing.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If DataDesign Is Nothing Then
                DataDesign = New DesignType
            End If
            Return DataDesign.Id
        End Get
        Set(ByVal Value As Integer)
            If DataDesign Is Nothing Then
                DataDesign = New DesignType
            End If
            DataDesign.Id = Value
        End Set
    End Property

    Public Property ShortName() As String
        Get
            If DataDesign Is Nothing Then
                DataDesign = New DesignType
            End If
            Return DataDesign.ShortName
        End Get
        Set(ByVal Value As String)
            If DataDesign Is Nothing Then
                DataDesign = New DesignType
            End If
            DataDesign.ShortName = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            If DataDesign Is Nothing Then
                DataDesign = New DesignType
            End If
            Return DataDesign.Description
        End Get
        Set(ByVal Value As String)
            If DataDesign Is Nothing Then
                DataDesign = New DesignType
            End If
            DataDesign.Description = Value
        End Set
    End Property

    ''' <summary>
    ''' The connection opened here stays open for the object's lifetime, and every Exec call in this
    ''' class depends on it.
    ''' </summary>
    Private Sub Class_Initialize()
        ValidateString = New StringManipulation
        DataDesign = New DesignType
        Data = New DataLayer
        Data.Connect()
    End Sub

    Private Sub Class_Terminate()
        ValidateString = Nothing
        Data.DisConnect()
        Data = Nothing
    End Sub

    ''' <summary>
    ''' The disconnect happens only when the object is finalized, not at any fixed point in the
    ''' caller's code.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate()
        MyBase.Finalize()
    End Sub

    Public Sub RecordRead(ByVal IDNumber As Integer)
        Record = Data.Exec("select I4IDSP.DSDSGN, I4IDSP.DSSHRT,I4IDSP.DSDESC From I4IDSP " & _
            "where I4IDSP.DSDSGN = " & IDNumber)
        ' With no matching row, the id becomes 0 and both texts become a single space rather than
        ' an empty string.
        If Record.BOF = True Or Record.EOF = True Then
            DataDesign.Id = 0
            DataDesign.ShortName = " "
            DataDesign.Description = " "
        Else
            DataDesign.Id = ValidateString.AnyNumber(Record.Fields(0).Value)
            DataDesign.ShortName = ValidateString.AnyString(Record.Fields(1).Value.ToString)
            DataDesign.Description = ValidateString.AnyString(Record.Fields(2).Value.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Ids step by 10: a current maximum of 40 gives 50, and an empty table makes Max return
    ''' DBNull, which gives 10.
    ''' </summary>
    Public Function RetrieveNextID() As Integer
        Record = Data.Exec("select Max(DSDSGN) From I4IDSP")
        If Not IsDBNull(Record.Fields(0).Value) Then
            Return CInt(Record.Fields(0).Value) + 10
        Else
            Return 10
        End If
    End Function

    Public Function RecordReadForCombo() As ADODB.Recordset
        ' The caller receives the recordset with description in the first column and id in the
        ' second, sorted by description.
        Return Data.Exec("select DSDESC, DSDSGN From I4IDSP order by I4IDSP.DSDESC")
    End Function

    Public Function RecordReadFromCombo(ByVal Desc As String) As Integer
        Dim Value As Integer
        Value = 0
        ' The description is trimmed and its single quotes doubled, so O'Neil is sent as
        ' 'O''Neil'; the first matching id is returned, or 0 when none matches.
        Record = Data.Exec("select I4IDSP.DSDSGN From I4IDSP " & _
            "where I4IDSP.DSDESC = '" & Desc.Trim.Replace("'", "''") & "'")
        If Record.BOF = False And Record.EOF = False Then
            Value = Record.Fields(0).Value
        End If
        Return Value
    End Function

    ''' <summary>
    ''' Update when a row with this id exists, insert otherwise; the short name and description come
    ''' from the current properties, so set them before calling.
    ''' </summary>
    Public Sub RecordUpdate(ByVal IDNumber As Integer)
        DataDesign.Id = IDNumber
        Record = Data.Exec("select COUNT(I4IDSP.DSDSGN) From I4IDSP where I4IDSP.DSDSGN = " & DataDesign.Id)
        If Record.BOF = False And Record.EOF = False Then
            If Record.Fields(0).Value > 0 Then
                Record = Data.Exec("Update I4IDSP set DSSHRT = '" & DataDesign.ShortName.Replace("'", "''") _
                    & "',  DSDESC = '" & DataDesign.Description.Replace("'", "''") & "' where I4IDSP.DSDSGN = " & DataDesign.Id)
            Else
                Record = Data.Exec("Insert Into I4IDSP ( DSDSGN,DSSHRT,DSDESC) values (" _
                    & DataDesign.Id & ",'" & DataDesign.ShortName.Replace("'", "''") & "','" & DataDesign.Description.Replace("'", "''") & "')")
            End If
        Else
            Record = Data.Exec("Insert Into I4IDSP ( DSDSGN,DSSHRT,DSDESC) values (" _
                & DataDesign.Id & ",'" & DataDesign.ShortName.Replace("'", "''") & "','" & DataDesign.Description.Replace("'", "''") & "')")
        End If
    End Sub

    Public Sub RecordInsert(ByVal IDNumber As Integer)
        ' The inserted id is DataDesign.Id, not IDNumber, so Id must already hold the wanted
        ' value, as it does in ImportText.
        Record = Data.Exec("Insert Into I4IDSP ( DSDSGN,DSSHRT,DSDESC) values (" _
            & DataDesign.Id & ",'" & DataDesign.ShortName.Replace("'", "''") & "','" & DataDesign.Description.Replace("'", "''") & "')")
    End Sub

    Public Sub RecordDelete(ByVal IDNumber As Integer)
        DataDesign.Id = IDNumber
        Record = Data.Exec("Delete from I4IDSP where DSDSGN=" & DataDesign.Id)
    End Sub

    Public Sub ExportText()
        Dim FilePath As String = ""
        Dim Source As String
        Dim PrtStr As VB6.FixedLengthString
        Dim PrtStrShortName As VB6.FixedLengthString
        Dim PrtStrDescription As VB6.FixedLengthString

        ' Widths 6, 10 and 50 fix the record layout that ImportText reads back by offset.
        PrtStr = New VB6.FixedLengthString(6)
        PrtStrShortName = New VB6.FixedLengthString(10)
        PrtStrDescription = New VB6.FixedLengthString(50)

        FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IDSP"
        ' File number 1 is used, and Output mode overwrites any existing file.
        FileOpen(1, FilePath, OpenMode.Output)
        ' Right-aligned in six places, then spaces turned to zeros: Id 30 becomes 000030.
        PrtStr.Value = RSet(Id.ToString, PrtStr.Value.Length)
        PrtStr.Value = PrtStr.Value.Replace(" ", "0")
        PrtStrShortName.Value = ShortName.Trim
        PrtStrDescription.Value = Description.Trim
        ' Line order is short name (10), id (6), description (50), 66 characters with padding.
        Source = PrtStrShortName.Value & PrtStr.Value & PrtStrDescription.Value
        PrintLine(1, Source)
        FileClose(1)
    End Sub

    Public Sub ImportText()
        Dim FilePath As String = ""
        Files = New Files
        Dim Source As String
        FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IDSP"
        If Files.FileExist(FilePath) = False Then
            Exit Sub
        Else
            FileOpen(1, FilePath, OpenMode.Input)
            Do While Not EOF(1)
                Source = LineInput(1)
                If Source.Trim.Length > 0 Then
                    ' Offsets follow ExportText: characters 0 to 9 are the short name, 10 to 15
                    ' the id, 16 onward the description; Val turns 000030 into 30.
                    Id = Val(Source.Substring(10, 6))
                    ShortName = Source.Substring(0, 10).Trim
                    Description = Source.Substring(16).Trim

                    ' Deleting first makes the insert act as a replace for an existing id.
                    RecordDelete(Id)
                    RecordInsert(Id)
                End If
            Loop
            FileClose(1)
            ' These deletes run once after the loop with the id of the last non-blank line; with
            ' no such line, Id keeps whatever value it already had.
            Record = Data.Exec("Delete from I4IDFP where DFDSGN=" & Id)
            Record = Data.Exec("Delete from I4II2P where I2DSGN=" & Id)
            Record = Data.Exec("Delete from I4IIDP where IDDSGN=" & Id)
            Record = Data.Exec("Delete from I4IIFP where IFDSGN=" & Id)
            Record = Data.Exec("Delete from I4IIHP where IHDSGN=" & Id)
            Record = Data.Exec("Delete from I4IODP where ODDSGN=" & Id)
            ' Removing the file makes a repeated ImportText exit at the existence check.
            Files.FileDelete(FilePath)
        End If
    End Sub

End Class
End Namespace
