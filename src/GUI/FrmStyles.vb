' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace GUI
    Public Class FrmStyles
        Inherits Form
        Public FrmDesignID, FrmDesignDescription, FrmDesignODesignId, FrmDesignODescr As String
    End Class
End Namespace
