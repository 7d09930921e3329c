' TEMPORARY bare class so the build is green while this form's own issue is open.
Namespace Utilities
    Public Enum EntityState
        loaded
    End Enum
End Namespace
