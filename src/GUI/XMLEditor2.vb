' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace GUI
    Public Class XMLEditor2
        Inherits Form
        Public XmlDesignID As String
        Public XSDESIGN As String
        Public rootDeleted As Boolean
    End Class
End Namespace
