' Loads, saves and moves the style rows of table I4IOFP for a design number. Each row holds an
' input design, an output design, a style name and description, and a font name, size and type.
' Rows sit in an array of DesignType slots used from index 1, and the public properties read or
' write the slot that DesignIndex points at, so DesignCount and DesignIndex must be set before
' those properties are used. The read methods fill the array from queries, the insert and update
' methods write the current slot back, and ExportText and ImportText move rows to and from a
' fixed-width file in the temp folder.
Imports Microsoft.VisualBasic.Compatibility

Namespace CLS
   Public Class DesignIO
      Private Data As DataLayer
      ''' <summary>
      ''' Sized by the DesignCount setter to DesignCount + 1 elements; slot 0 is never filled by the
      ''' loops here, which run from 1 to DesignCount.
      ''' </summary>
      Private DataDesign() As DesignType
      Private Files_Renamed As Files
      Private Record As ADODB.Recordset
      Private ValidateString As CLS.StringManipulation
      ''' <summary>
      ''' Number of slots in use, as set through DesignCount.
      ''' </summary>
      Private WCountOut As Integer
      ''' <summary>
      ''' Current slot, shared by every per-row property below.
      ''' </summary>
      Private WInd As Integer
      ''' <summary>
      ''' Row count from the latest count query in RecordRead or RecordReadOne; exposed through
      ''' RowsTotal.
      ''' </summary>
      Private WTotalRows As Integer

      Private Class DesignType
         Public FontName As String
         Public FontSize As Integer
         Public FontType As String
         Public InputDesign As Integer
         Public OutputDesign As Integer
         Public StyleDesc As String
         Public StyleName As String
      End Class

        ''' <summary>
        ''' Each property getter reads the current slot directly, so the slot must have been filled
        ''' by a setter or a read first. Each setter creates the slot if it is still Nothing.
        ''' </summary>
        Public Property InputDesign() As Integer
            Get
                InputDesign = DataDesign(WInd).InputDesign
            End Get
            Set(ByVal Value As Integer)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).InputDesign = Value
            End Set
        End Property
        Public Property OutputDesign() As Integer
            Get
                OutputDesign = DataDesign(WInd).OutputDesign
            End Get
            Set(ByVal Value As Integer)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).OutputDesign = Value
            End Set
        End Property
        Public Property StyleName() As String
            Get
                StyleName = DataDesign(WInd).StyleName
            End Get
            Set(ByVal Value As String)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).StyleName = Value
            End Set
        End Property
        Public Property StyleDesc() As String
            Get
                StyleDesc = DataDesign(WInd).StyleDesc
            End Get
            Set(ByVal Value As String)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).StyleDesc = Value
            End Set
        End Property
        Public Property FontName() As String
            Get
                FontName = DataDesign(WInd).FontName
            End Get
            Set(ByVal Value As String)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).FontName = Value
            End Set
        End Property
        Public Property FontSize() As Integer
            Get
                FontSize = DataDesign(WInd).FontSize
            End Get
            Set(ByVal Value As Integer)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).FontSize = Value
            End Set
        End Property
        Public Property FontType() As String
            Get
                FontType = DataDesign(WInd).FontType
            End Get
            Set(ByVal Value As String)
                If (DataDesign(WInd) Is Nothing) Then
                    DataDesign(WInd) = New DesignType
                End If
                DataDesign(WInd).FontType = Value
            End Set
        End Property
      Public ReadOnly Property RowsTotal() As Integer
         Get
            RowsTotal = WTotalRows
         End Get
      End Property
      ''' <summary>
      ''' ReDim Preserve keeps the existing slots when the count changes. For example, a count of 3
      ''' gives indices 0 to 3.
      ''' </summary>
      Public Property DesignCount() As Integer
         Get
            Return WCountOut
         End Get
         Set(ByVal Value As Integer)
            WCountOut = Value
            If (DataDesign Is Nothing) Then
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
         Set(ByVal value As Integer)
            WInd = value
         End Set
      End Property

      ''' <summary>
      ''' Runs from New, so the data layer is connected before any Record method can query it.
      ''' </summary>
      Private Sub Class_Initialize_Renamed()
         ValidateString = New StringManipulation
         Data = New DataLayer
         Data.Connect()
      End Sub
      ''' <summary>
      ''' Runs from Finalize, so the connection stays open until the garbage collector finalizes the
      ''' instance.
      ''' </summary>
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
      ''' Doubles each single quote so a text value stays inside its quoted SQL literal. For
      ''' example, it's becomes it''s.
      ''' </summary>
      Private Function SqlText(ByVal value As String) As String
         Return Replace(value, "'", "''")
      End Function

      ''' <summary>
      ''' Loads every style row of one design into slots 1 to n, ordered by output design. If the
      ''' count is zero, it returns before DesignCount is changed, so the array keeps whatever it
      ''' held before.
      ''' </summary>
      Public Sub RecordRead(ByVal IDNumber As Integer)
         Record = Data.Exec("select count(OFDSGN) From I4IOFP where OFDSGN = " & IDNumber)
         WTotalRows = CInt(Record.Fields(0).Value)
         If WTotalRows = 0 Then
            Exit Sub
         End If
         DesignCount = CInt(Record.Fields(0).Value)
         ' The second query uses the same filter as the count, so the loop expects exactly
         ' DesignCount rows.
         Record = Data.Exec("select OFDSGN, OFTDSG,OFNAME,OFDESC, OFFONT,OFSIZE,OFTYPE " & "From I4IOFP where OFDSGN = " & IDNumber & " ORDER BY OFTDSG")

         DesignIndex = 1
         While (DesignCount >= DesignIndex)
            InputDesign = (ValidateString.AnyNumber(Record.Fields(0).Value.ToString()))
            OutputDesign = (ValidateString.AnyNumber(Record.Fields(1).Value.ToString()))
            StyleName = (ValidateString.AnyString(Record.Fields(2).Value.ToString()))
            StyleDesc = (ValidateString.AnyString(Record.Fields(3).Value.ToString()))
            FontName = (ValidateString.AnyString(Record.Fields(4).Value.ToString()))
            FontSize = (ValidateString.AnyNumber(Record.Fields(5).Value.ToString()))
            FontType = (ValidateString.AnyString(Record.Fields(6).Value.ToString()))
            Record.MoveNext()
            DesignIndex += 1
         End While
      End Sub
      ''' <summary>
      ''' Takes the highest OFDSGN among rows equal to IDNumber and adds 10. For example, 20 with
      ''' rows gives 30. With no rows, max returns NULL and the result is 10.
      ''' </summary>
      Public Function RecordNextId(ByVal IDNumber As Integer) As Integer
         Record = Data.Exec("select max(OFDSGN) From I4IOFP where OFDSGN = " & IDNumber)
         If Not IsDBNull(Record.Fields(0).Value) Then
            RecordNextId = CInt(Record.Fields(0).Value) + 10
         Else
            RecordNextId = 10
         End If
      End Function

      ''' <summary>
      ''' Like RecordRead, but limited to one output design and ordered by style name and
      ''' description.
      ''' </summary>
      Public Sub RecordReadOne(ByVal IDNumber As Integer, ByVal OutputDesign As Integer)
         Record = Data.Exec("select count(OFDSGN) From I4IOFP where OFDSGN = " & IDNumber & " and OFTDSG = " & OutputDesign)
         ' Val turns the count field into a number before CInt, and that value is stored as
         ' RowsTotal.
         WTotalRows = CInt(Val(Record.Fields(0).Value))

         If CInt(Record.Fields(0).Value) = 0 Then
            Exit Sub
         End If
         DesignCount = CInt(Record.Fields(0).Value)
         Record = Data.Exec("select OFDSGN, OFTDSG,OFNAME,OFDESC, OFFONT,OFSIZE,OFTYPE " & "From I4IOFP where OFDSGN = " & IDNumber & " and OFTDSG = " & OutputDesign & " ORDER BY OFNAME,OFDESC")

         DesignIndex = 1
         While (DesignCount >= DesignIndex)
            InputDesign = (ValidateString.AnyNumber(Record.Fields(0).Value))
            ' Me is required because the OutputDesign parameter hides the property of the same
            ' name.
            Me.OutputDesign = (ValidateString.AnyNumber(Record.Fields(1).Value))
            StyleName = (ValidateString.AnyString(CStr(Record.Fields(2).Value)))
            StyleDesc = (ValidateString.AnyString(CStr(Record.Fields(3).Value)))
            FontName = (ValidateString.AnyString(CStr(Record.Fields(4).Value)))
            FontSize = (ValidateString.AnyNumber(Record.Fields(5).Value))
            FontType = (ValidateString.AnyString(CStr(Record.Fields(6).Value)))
            Record.MoveNext()
            DesignIndex += 1
         End While
      End Sub
      ''' <summary>
      ''' Writes the current slot as a new row. Text values are quoted and escaped with SqlText, and
      ''' numbers are written unquoted. RecordInsertOne builds the same statement.
      ''' </summary>
      Public Sub RecordInsert()
         Record = Data.Exec("Insert Into I4IOFP ( OFDSGN, OFTDSG,OFNAME,OFDESC, " & "OFFONT,OFSIZE,OFTYPE ) values (" & CStr(InputDesign) & "," & CStr(OutputDesign) & ",'" & SqlText(StyleName) & "','" & SqlText(StyleDesc) & "','" & SqlText(FontName) & "'," & CStr(FontSize) & ",'" & SqlText(FontType) & "')")
      End Sub
      Public Sub RecordInsertOne()
         Record = Data.Exec("Insert Into I4IOFP ( OFDSGN, OFTDSG,OFNAME,OFDESC, " & "OFFONT,OFSIZE,OFTYPE ) values (" & CStr(InputDesign) & "," & CStr(OutputDesign) & ",'" & SqlText(StyleName) & "','" & SqlText(StyleDesc) & "','" & SqlText(FontName) & "'," & CStr(FontSize) & ",'" & SqlText(FontType) & "')")
      End Sub
      ''' <summary>
      ''' The WHERE clause uses the parameters, which hide the properties of the same names. The SET
      ''' values come from the current slot's StyleDesc, FontName, FontSize and FontType.
      ''' </summary>
      Public Sub RecordUpdateOne(ByVal IDNumber As Integer, ByVal OutputDesign As Integer, ByVal StyleName As String)
         Record = Data.Exec("Update I4IOFP set " & " OFDESC= '" & SqlText(StyleDesc) & "'" & ", OFFONT= '" & SqlText(FontName) & "'" & ", OFSIZE= " & CStr(FontSize) & ", OFTYPE= '" & SqlText(FontType) & "' where OFDSGN = " & IDNumber & " and OFTDSG = " & OutputDesign & " and OFNAME ='" & SqlText(StyleName) & "'")
      End Sub
      Public Sub RecordUpdate(ByVal IDNumber As Integer, ByVal OutputDesign As Integer, ByVal StyleName As String)
         ' The count covers the design, output and name, so a new name is inserted.
         Record = Data.Exec("select COUNT(OFDSGN) From I4IOFP where OFDSGN = ? and OFTDSG = ? and OFNAME = ?", IDNumber, OutputDesign, StyleName)
         ' Checking BOF and EOF first keeps an empty result from being read as a count.
         If Record.BOF = False AndAlso Record.EOF = False AndAlso CInt(Record.Fields(0).Value) > 0 Then
            Record = Data.Exec("Update I4IOFP set " & " OFDESC= '" & SqlText(StyleDesc) & "'" & ", OFFONT= '" & SqlText(FontName) & "'" & ", OFSIZE= " & CStr(FontSize) & ", OFTYPE= '" & SqlText(FontType) & "' where OFDSGN = " & IDNumber & " and OFTDSG = " & OutputDesign & " and OFNAME ='" & SqlText(StyleName) & "'")

         Else
            ' Here OutputDesign and StyleName are the parameters, while InputDesign and the other
            ' values come from the current slot.
            Record = Data.Exec("Insert Into I4IOFP ( OFDSGN, OFTDSG,OFNAME,OFDESC, OFFONT,OFSIZE,OFTYPE ) values (" & CStr(InputDesign) & "," & CStr(OutputDesign) & ",'" & SqlText(StyleName) & "','" & SqlText(StyleDesc) & "','" & SqlText(FontName) & "'," & CStr(FontSize) & ",'" & SqlText(FontType) & "')")
         End If
      End Sub
      Public Sub RecordDelete(ByVal IDNumber As Integer)
         ' Removes every style row of the design; ImportText calls this before reinserting rows
         ' from the file.
         Record = Data.Exec("Delete from I4IOFP where OFDSGN=" & IDNumber)
      End Sub

      Public Sub RecordDeleteOne(ByVal IDNumber As Integer, ByVal outputDesign As Integer, ByVal styleName As String)
         Record = Data.Exec("Delete from I4IOFP where OFDSGN = " & IDNumber & " and OFTDSG = " & outputDesign & " and OFNAME ='" & SqlText(styleName) & "'")
      End Sub
      Public Sub RecordDeleteOutput(ByVal IDNumber As Integer, ByVal outputDesign As Integer)
         ' Removes all styles of one output design within the design.
         Record = Data.Exec("Delete from I4IOFP where OFDSGN = " & IDNumber & " and OFTDSG = " & outputDesign)
      End Sub
      ''' <summary>
      ''' Writes slots 1 to DesignCount to TempFolder\I4IOFP on file number 1, one 83-character line
      ''' per row. The fields are 6, 3, 10, 30, 30, 3 and 1 characters wide, in the order ImportText
      ''' reads them back.
      ''' </summary>
      Public Sub ExportText()
         Dim StringOut As String
         Dim InputDesignLine As New VB6.FixedLengthString(6)
         Dim OutputDesignLine As New VB6.FixedLengthString(3)
         Dim StyleNameLine As New VB6.FixedLengthString(10)
         Dim StyleDescLine As New VB6.FixedLengthString(30)
         Dim FontNameLine As New VB6.FixedLengthString(30)
         Dim FontSizeLine As New VB6.FixedLengthString(3)
         Dim FontTypeLine As New VB6.FixedLengthString(1)

         Dim FilePath As String
         FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IOFP"
         FileSystem.FileOpen(1, FilePath, OpenMode.Output)
         DesignIndex = 1
         While DesignCount >= DesignIndex
            ' RSet right-aligns the number in the field width, and the Replace turns the leading
            ' spaces into zeros. For example, 42 becomes 000042.
            InputDesignLine.Value = RSet(InputDesign.ToString(), InputDesignLine.Value.Length)
            InputDesignLine.Value = InputDesignLine.Value.Replace(" ", "0")
            OutputDesignLine.Value = RSet(OutputDesign.ToString(), OutputDesignLine.Value.Length)
            OutputDesignLine.Value = OutputDesignLine.Value.Replace(" ", "0")
            ' The fixed-length string pads a shorter text with spaces to the field width, so the
            ' following fields keep their offsets.
            StyleNameLine.Value = StyleName.Trim()
            StyleDescLine.Value = StyleDesc.Trim()
            FontNameLine.Value = FontName.Trim()
            FontSizeLine.Value = RSet(FontSize.ToString(), FontSizeLine.Value.Length)
            FontSizeLine.Value = FontSizeLine.Value.Replace(" ", "0")
            FontTypeLine.Value = FontType.Trim()
            StringOut = InputDesignLine.Value & OutputDesignLine.Value & StyleNameLine.Value & StyleDescLine.Value & FontNameLine.Value & FontSizeLine.Value & FontTypeLine.Value
            ' FileClose below releases file number 1, which ImportText opens again.
            FileSystem.PrintLine(1, StringOut)
            DesignIndex += 1
         End While
         FileSystem.FileClose(1)
      End Sub

        ''' <summary>
        ''' Replaces the rows of design DsgnID with the lines of the file written by ExportText. If
        ''' the file is missing, it returns before anything is deleted.
        ''' </summary>
        Public Sub ImportText(ByVal DsgnID As Integer)
            Dim FilePath As String = ""
            Dim StringIn As String
            Files_Renamed = New Files
            FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IOFP"
            If (Files_Renamed.FileExist(FilePath) = False) Then
                Files_Renamed = Nothing
                Exit Sub
            End If
            ' Rows are deleted by DsgnID, but each inserted row carries the design number read
            ' from its own line.
            RecordDelete(DsgnID)
            DesignIndex = 1
            ' A count of 2 makes sure slot 1 exists. Every line overwrites slot 1 and is inserted
            ' at once, so only one slot is used.
            DesignCount = 2
            FileSystem.FileOpen(1, FilePath, OpenMode.Input)
            While Not (EOF(1))
                StringIn = LineInput(1)
                ' Blank lines are skipped. Any other line must be at least 83 characters long, or
                ' the last Substring fails.
                If StringIn.Trim.Length > 0 Then
                    ' The offsets 0, 6, 9, 19, 49, 79 and 82 follow the field widths used in
                    ' ExportText.
                    InputDesign = (ValidateString.AnyNumber(StringIn.Substring(0, 6)))
                    OutputDesign = (ValidateString.AnyNumber(StringIn.Substring(6, 3)))
                    StyleName = (ValidateString.AnyString(StringIn.Substring(9, 10)))
                    StyleDesc = (ValidateString.AnyString(StringIn.Substring(19, 30)))
                    FontName = (ValidateString.AnyString(StringIn.Substring(49, 30)))
                    FontSize = (ValidateString.AnyNumber(StringIn.Substring(79, 3)))
                    FontType = (ValidateString.AnyString(StringIn.Substring(82, 1)))
                    RecordInsert()
                End If
            End While
            FileSystem.FileClose(1)
            ' The file is deleted after the import, so importing it again finds no file and leaves
            ' the table unchanged.
            Files_Renamed.FileDelete(FilePath)
            Files_Renamed = Nothing
        End Sub
    End Class
End Namespace
