' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace GUI
    Public Class FrmStructureName
        Inherits Form
        Public StructureName As String
    End Class
End Namespace
