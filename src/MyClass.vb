''' <summary>
''' Every setter ignores "0", so assigning "0" keeps the previous value. That is "" if nothing else
''' was set. A grid bound to a list of them shows the properties as columns in declaration order,
''' which LoadSpoolFileControl reads as 0 = page, 1 = spool line, 2 = area, 3 = area line, 4 = text.
''' </summary>
Class SpoolRow
    Private _page As String = ""
    Public Property Page() As String
        Get
            Return _page
        End Get
        Set(ByVal value As String)
            If value <> "0" Then
                _page = value
            End If
        End Set
    End Property
    Private _line1 As String = ""
    Public Property Line1() As String
        Get
            Return _line1
        End Get
        Set(ByVal value As String)
            If value <> "0" Then
                _line1 = value
            End If
        End Set
    End Property
    Private _area As String = ""
    Public Property Area() As String
        Get
            Return _area
        End Get
        Set(ByVal value As String)
            ' The comparison is on text, so " 0" or "00" are still stored.
            If value <> "0" Then
                _area = value
            End If
        End Set
    End Property
    Private _line2 As String = ""
    Public Property Line2() As String
        Get
            Return _line2
        End Get
        Set(ByVal value As String)
            If value <> "0" Then
                _line2 = value
            End If
        End Set
    End Property
    Private _report As String = ""
    Public Property Report() As String
        Get
            Return _report
        End Get
        Set(ByVal value As String)
            If value <> "0" Then
                _report = value
            End If
        End Set
    End Property
End Class
''' <summary>
''' Unlike the class above, "0" is stored here like any other value.
''' </summary>
Class FieldDescription
    Private _character As String = ""
    Public Property Character() As String
        Get
            Return _character
        End Get
        Set(ByVal value As String)
            _character = value
        End Set
    End Property
End Class
