' Moves the I4IXSP rows of one design between the database and a fixed-width text file named
' I4IXSP in the temp folder. Export reads the rows into StructRow items and writes one line per
' row. ImportText deletes the design's rows, parses the same file back into INSERT statements and
' then deletes the file. Both methods use file number 1 and the Data connection opened in New, so
' one call must finish before the other starts.
Namespace CLS
Public Class CLS_XMLStructure
    Dim Data As DataLayer
    Dim Files_Renamed As Files
    Dim ValidateString As StringManipulation = New StringManipulation()


    Public Sub New()
        Data = New DataLayer
        Data.Connect()
    End Sub

    ''' <summary>
    ''' Closes the connection that New opened.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Data.DisConnect()
    End Sub

    ''' <summary>
    ''' Removes every row whose XSDSGN equals IDNumber, then closes and reopens the connection so
    ''' later calls run on a new one.
    ''' </summary>
    Public Sub RecordDelete(ByVal IDNumber As Integer)
        Data.Exec("Delete from I4IXSP where XSDSGN = " & IDNumber)
        Data.DisConnect()
        Data.Connect()
    End Sub

    Public Sub Export(ByVal dsgnId As Integer)
        Dim FilePath As String = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IXSP"

        ' Output mode creates or empties the file, so a design with no rows leaves an empty file
        ' that ImportText reads as zero inserts.
        FileOpen(1, FilePath, OpenMode.Output)
        Dim cmd As String = "select XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID FROM I4IXSP where XSDSGN = " & dsgnId & " order by XSDSGN, XSXMID, XSID;"
        Dim data_r As ADODB.Recordset = Data.Exec(cmd)

        If Not (data_r.EOF OrElse data_r.BOF) Then data_r.MoveFirst()

        Dim structs As IList(Of GUI.StructRow) = New List(Of GUI.StructRow)
        Do Until data_r.EOF
            Dim item As GUI.StructRow = New GUI.StructRow()
            ' Convert.ToInt32 throws on a null column, so XSID, XSDSGN, XSXMID and XSPRTID must
            ' hold values; a null text column becomes an empty string.
            item.XSID = Convert.ToInt32(data_r.Fields(0).Value)
            item.XSDESC = data_r.Fields(1).Value.ToString()
            item.XSTYPE = data_r.Fields(2).Value.ToString()
            item.XSDSGN = Convert.ToInt32(data_r.Fields(3).Value)
            item.XSXMID = Convert.ToInt32(data_r.Fields(4).Value)
            item.XSPRTID = Convert.ToInt32(data_r.Fields(5).Value)
            structs.Add(item)
            data_r.MoveNext()
        Loop
        Dim auxLine As String
        Dim id As String
        Dim dsgn As String
        Dim xmid As String
        Dim prtid As String
        Dim typ As String
        Dim desc As String
        For Each item As GUI.StructRow In structs
            auxLine = ""
            ' PadLeft only widens, so each number must fit its width (six, six, three and six
            ' digits) to stay at the offsets ImportText reads. Example: XSID 42, XSDSGN 7, XSXMID
            ' 3, XSPRTID 15, type A and desc Root give 000042000007003000015ARoot.
            id = item.XSID.ToString.PadLeft(6, "0"c)
            dsgn = item.XSDSGN.ToString.PadLeft(6, "0"c)
            xmid = item.XSXMID.ToString.PadLeft(3, "0"c)
            prtid = item.XSPRTID.ToString.PadLeft(6, "0"c)
            typ = item.XSTYPE.ToString.PadRight(1)
            desc = item.XSDESC.ToString
            ' Import reads XSTYPE as one character at offset 21, so an empty type is written as a
            ' blank and a longer type shifts XSDESC.
            auxLine = id + dsgn + xmid + prtid + typ + desc
            PrintLine(1, auxLine)
        Next
        FileClose(1)
    End Sub
    '
    Public Sub ImportText(ByVal DsgnID As Integer)
        Dim FilePath As String = ""
        ' Rows for DsgnID are removed before the file is checked, so they stay deleted even when
        ' no file exists.
        RecordDelete(DsgnID) 'Borro el DSGN que voy a Cargar

        Dim Sql As String
        Files_Renamed = New Files()
        FilePath = GlobalVar.GetGlobalVar.MainFormDisplay.Param.TempFolder & "\I4IXSP"

        If Not Files_Renamed.FileExist(FilePath) Then
            Files_Renamed = Nothing : Exit Sub
        End If

        FileOpen(1, FilePath, OpenMode.Input)
        Dim lineRead As String
        Dim PRTID As Integer
        Dim ID As Integer
        Dim DSGN As Integer
        Dim XMID As Integer

        Dim Typ As String
        Dim Desc As String

        Do Until EOF(1)
            lineRead = LineInput(1)

            ' Blank lines are skipped, and any other line needs at least 22 characters or
            ' Substring throws.
            If Not lineRead.Trim.Length <= 0 Then

                ID = ValidateString.AnyNumber(lineRead.Substring(0, 6))
                DSGN = ValidateString.AnyNumber(lineRead.Substring(6, 6))
                XMID = ValidateString.AnyNumber(lineRead.Substring(12, 3))
                PRTID = ValidateString.AnyNumber(lineRead.Substring(15, 6))
                Typ = ValidateString.AnyString(lineRead.Substring(21, 1))
                Desc = ValidateString.AnyString(lineRead.Substring(22))
                Desc = Desc.Trim
                Sql = "INSERT INTO I4IXSP(XSID, XSDESC, XSTYPE,XSDSGN,XSXMID,XSPRTID) VALUES(" & ID & ",'" & Desc.Replace("'", "''") & "','" & Typ.Replace("'", "''") & "'," & DSGN & "," & XMID & "," & PRTID & ");"

                Data.Exec(Sql)
            End If

        Loop
        FileClose(1)

        ' The file is deleted only after every line has been inserted.
        Files_Renamed.FileDelete(FilePath)
    End Sub


End Class
End Namespace
