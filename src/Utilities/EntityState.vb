Namespace Utilities
''' <summary>
''' Where a row of a structure tree (GUI.StructRow) stands. The editor writes every change to
''' I4IXSP at once, so a row it reads back is always loaded.
''' </summary>
Public Enum EntityState
    loaded
End Enum
End Namespace
