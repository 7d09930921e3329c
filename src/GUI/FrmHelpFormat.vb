' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace GUI
    Public Class FrmHelpFormat
        Inherits Form
    End Class
End Namespace
