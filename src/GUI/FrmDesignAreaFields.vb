' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace GUI
    Public Class FrmDesignAreaFields
        Inherits Form
        Public XmlStructureId As Integer
        Public FrmDesignODesignId, FrmDesignODescr, FrmDesignODescrSh As String
    End Class
End Namespace
