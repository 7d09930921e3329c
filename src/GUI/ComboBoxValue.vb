' Holds an integer value together with the text displayed for it.
Namespace GUI
Friend Class ComboBoxValue
    Public Property DataValue As Integer
    Public Property DisplayValue As String
End Class
End Namespace
