' TEMPORARY bare classes so the build is green while each form's own issue is open.
Public Class FrmPutData
    Inherits Form
    Public StatusMessage As String
End Class
Public Class FrmOutDesign
    Inherits Form
End Class
Namespace Utilities
    Public Enum EntityState
        loaded
    End Enum
End Namespace
Namespace GUI
    Public Class About
        Inherits Form
    End Class
    Public Class FrmHelpFormat
        Inherits Form
    End Class
    Public Class FrmStructureName
        Inherits Form
        Public StructureName As String
    End Class
    Public Class XMLEditor2
        Inherits Form
        Public XmlDesignID As String
        Public XSDESIGN As String
        Public rootDeleted As Boolean
    End Class
    Public Class FrmStyles
        Inherits Form
        Public FrmDesignID, FrmDesignDescription, FrmDesignODesignId, FrmDesignODescr As String
    End Class
    Public Class FrmDesignAreaFields
        Inherits Form
        Public XmlStructureId As Integer
        Public FrmDesignODesignId, FrmDesignODescr, FrmDesignODescrSh As String
    End Class
End Namespace
