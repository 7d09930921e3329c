' TEMPORARY bare class so the build is green while this form's own issue is open.
Public Class FrmOutDesign
    Inherits Form
End Class
