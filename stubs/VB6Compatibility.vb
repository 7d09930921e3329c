' Stand-in for the members of the Visual Basic 6 compatibility library
' (Microsoft.VisualBasic.Compatibility) that the program calls: fixed-length strings for the host
' record layouts, twips conversion for grid column widths and the text of a list item.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' A string that always holds exactly Length characters: a shorter value is padded with spaces
    ''' on the right and a longer one is cut.
    ''' </summary>
    Public Class FixedLengthString
        Private ReadOnly _length As Integer
        Private _value As String

        Public Sub New(ByVal MaxChars As Integer)
            _length = MaxChars
            _value = New String(" "c, MaxChars)
        End Sub

        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal text As String)
                If text Is Nothing Then text = ""
                If text.Length >= _length Then
                    _value = text.Substring(0, _length)
                Else
                    _value = text.PadRight(_length)
                End If
            End Set
        End Property
    End Class

    Public Module Support
        ''' <summary>A twip is 1/1440 inch; the screen's horizontal resolution gives the pixels.</summary>
        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return X * g.DpiX / 1440.0
            End Using
        End Function

        ''' <summary>The text that a list or combo box shows for the item at Index.</summary>
        Public Function GetItemString(ByVal LB As ListControl, ByVal Index As Integer) As String
            Dim items As IList = If(TypeOf LB Is ComboBox, CType(DirectCast(LB, ComboBox).Items, IList), DirectCast(LB, ListBox).Items)
            Return LB.GetItemText(items(Index))
        End Function
    End Module

End Namespace
