' TEMPORARY bare class so the build is green while this form's own issue is open.
Public Class FrmPutData
    Inherits Form
    Public StatusMessage As String
End Class
