' Normalizes strings and numbers read from files and recordsets, and converts dates between
' dd/mm/yyyy and yyyymmdd.
Option Strict On
Option Explicit On
Namespace CLS
Public Class StringManipulation

    Public Function FDates(ByVal StringFecha As String) As String
        Dim result As String = AnyString(StringFecha)
        If Len(result) > 0 AndAlso InStr(1, StringFecha, "/") > 0 Then
            result = Replace(result, "/", "")
            ' Once the slashes are removed, dd/mm/yyyy becomes ddmmyyyy, and the three Mid calls
            ' reorder it to yyyymmdd.
            result = Mid(result, 5, 4) & Mid(result, 3, 2) & Mid(result, 1, 2)
        End If
        FDates = result
    End Function

    Public Function FTimes(ByVal StringHora As String) As String
        Dim result As String = AnyString(StringHora)
        result = Replace(result, ":", "")
        FTimes = result
    End Function

    Public Function AnyString(ByVal InputString_Renamed As Integer) As Object
        Return AnyString(InputString_Renamed.ToString)
    End Function

    Public Function AnyString(ByVal InputString_Renamed As String) As String
        ' Numeric text is rebuilt from Val, so 007 becomes 7; blank text becomes one space, and
        ' other text loses its trailing spaces.
        If IsNumeric(InputString_Renamed) Then
            InputString_Renamed = Val(InputString_Renamed).ToString
        ElseIf IsDBNull(InputString_Renamed) Then
            InputString_Renamed = InputString_Renamed & " "
        Else
            If Trim(InputString_Renamed).Length = 0 Then
                InputString_Renamed = Trim(InputString_Renamed) & " "
            Else
                InputString_Renamed = RTrim(InputString_Renamed)
            End If
        End If
        Return InputString_Renamed
    End Function

    Public Function AnyNumber(ByVal InputNumber As Object) As Integer
        ' DBNull or empty input gives 0. Val reads the leading number, and Convert.ToInt32 rounds
        ' halves to even, so 2.5 gives 2.
        If IsDBNull(InputNumber) Then InputNumber = 0
        If Len(InputNumber) = 0 Then InputNumber = 0
        Return Convert.ToInt32(Val(InputNumber))

    End Function


    Public Function DateFormat_Out(ByVal FDate As String) As String
        ' Reverses FDates and needs at least eight characters, so yyyymmdd becomes dd/mm/yyyy.
        Return FDate.Substring(6, 2) & "/" & FDate.Substring(4, 2) & "/" & FDate.Substring(0, 4)
    End Function

    Public Function AnyString(ByVal field As ADODB.Field) As String
        Return AnyString(field.Value.ToString)
    End Function
End Class
End Namespace
