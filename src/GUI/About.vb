' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace GUI
    Public Class About
        Inherits Form
    End Class
End Namespace
