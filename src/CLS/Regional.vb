' Loads the language tables from LanSel.dat and LanDet.dat in the application folder and looks up
' translated text for the language code in Parameters.Language. Construction first reads the
' language list into LanSelection, then fills LanDetail from the detail file and picks the current
' language's id and description. StringOutput searches LanDetail from slot 1 onward, so both
' loaders must have run before any lookup.
Imports ADODB
Namespace CLS
Public Class Regional
    Private ReadOnly Parameters As New Parameters
    Private Files As Files

    ''' <summary>
    ''' Set by SelectLan; these stay 0 and empty when no LanSel.dat entry matches the language code.
    ''' </summary>
    Public LanguageDesc As String
    Public LanguageID As Integer

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Returns the first matching entry in file order, or an empty string when none matches. Type 2
    ''' (messages) matches the code number; every other type (captions) also needs FormId and LabelId.
    ''' </summary>
    Public Function StringOutput(ByVal TypeId As Short, ByVal CodeNumber As Short, _
    ByVal FormId As String, _
    ByVal LabelId As String) As String
        Dim i As Integer

        StringOutput = ""

        If TypeId = 2 Then
            For i = 1 To UBound(LanDetail)
                ' The language check compares text, so RegionalCode 1 matches a Language of "1"
                ' but not "01", even though SelectLan goes through Val and would accept "01".
                If LanDetail(i).RegionalCode.ToString = Parameters.Language And LanDetail(i).TypeId = TypeId And LanDetail(i).CodeNumber = CodeNumber Then
                    StringOutput = LanDetail(i).Description
                    Exit Function
                End If
            Next
        Else
            For i = 1 To UBound(LanDetail)
                If LanDetail(i).RegionalCode.ToString = Parameters.Language And LanDetail(i).TypeId = TypeId And LanDetail(i).CodeNumber = CodeNumber And LanDetail(i).FormId = FormId Then
                    If LanDetail(i).LabelId = LabelId Then
                        StringOutput = LanDetail(i).Description
                        Exit Function
                    End If
                End If
            Next
        End If
    End Function

    Private Sub Class_Initialize_Renamed()
        LoadLang()
        SelectLan()
    End Sub

    Private Sub SelectLan()
        Dim i As Integer

        LanguageID = 0
        LanguageDesc = ""

        ' Val then Fix turns the code text into a whole number: "3" gives 3, "3.7" gives 3, and
        ' non-numeric text gives 0.
        LoadLangDesc(CInt(Fix(Val(Parameters.Language))))

        For i = 1 To UBound(LanSelection)
            If LanSelection(i).LangId = Val(Parameters.Language) Then
                LanguageDesc = LanSelection(i).LangDesc
                LanguageID = LanSelection(i).LangId
                Exit Sub
            End If
        Next
    End Sub

    Private Sub LoadLang()
        Dim sLine As String, sLineDetail() As String, lRec As Integer

        Files = New Files

        ' If the file is missing, a message is shown and End stops the whole application, so an
        ' instance never continues without its tables.
        If Not Files.FileExist(New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\LanSel.dat") Then
            MessageBox.Show("Language Settings is Lost")
            End
        End If

        lRec = 0

        FileOpen(1, New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\LanSel.dat", OpenMode.Input)

        Do While Not EOF(1)
            sLine = LineInput(1)
            If sLine.Trim.Length > 0 Then
                sLineDetail = sLine.Split(";")
                lRec = lRec + 1
                If LanSelection Is Nothing Then
                    ' The array is sized to the running count and each entry is written at that
                    ' index, so slot 0 stays unset. On a reload lRec restarts at 0, entries are
                    ' overwritten from slot 1, and the last ReDim Preserve trims the array to the
                    ' new count.
                    ReDim LanSelection(lRec)
                Else
                    ReDim Preserve LanSelection(lRec)
                End If
                LanSelection(lRec) = New LanSelTab
                ' Each line reads id;description. Val takes only the leading number, so
                ' "2;English" gives id 2.
                LanSelection(lRec).LangId = CInt(Fix(Val(sLineDetail(0))))
                LanSelection(lRec).LangDesc = sLineDetail(1)
            End If
        Loop

        FileClose(1)

        Files = Nothing
    End Sub

    Private Sub LoadLangDesc(ByVal LanSelected As Integer)
        Dim sLine As String, sLineDetail() As String, lRec As Integer

        Files = New Files

        If Not Files.FileExist(New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\LanDet.dat") Then
            MessageBox.Show("Language Settings is Lost")
            End
        End If

        lRec = 0
        FileOpen(1, New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\LanDet.dat", OpenMode.Input)

        Do While Not EOF(1)
            sLine = LineInput(1)
            If sLine.Trim.Length > 0 Then
                sLineDetail = sLine.Split(";")
                lRec = lRec + 1
                If LanDetail Is Nothing Then
                    ReDim LanDetail(lRec)
                Else
                    ReDim Preserve LanDetail(lRec)
                End If
                LanDetail(lRec) = New LanDetTab
                ' Each line has six fields: regional code;type;code number;form;label;description.
                ' Only the first field goes through Val. CInt throws on non-numeric type or code
                ' fields, and a description that contains a semicolon keeps only the part before
                ' it.
                LanDetail(lRec).RegionalCode = CInt(Fix(Val(sLineDetail(0))))
                LanDetail(lRec).TypeId = CInt(sLineDetail(1))
                LanDetail(lRec).CodeNumber = CInt(sLineDetail(2))
                LanDetail(lRec).FormId = sLineDetail(3)
                LanDetail(lRec).LabelId = sLineDetail(4)
                LanDetail(lRec).Description = sLineDetail(5)
            End If
        Loop

        FileClose(1)

        Files = Nothing
    End Sub
End Class
End Namespace
