
Namespace CLS
''' <summary>
''' Holds one instance of each designer table class plus a DataLayer. Every field is private and the
''' class has no other members, so these objects are only created at construction and released at
''' finalization.
''' </summary>
Public Class DataTables


    Private Data As DataLayer
    Private mvarAreaDef As AreaDef
    Private mvarDesign As Design
    Private mvarDesignerAreasFields As DesignerAreasFields
    Private mvarIdentify As Identify
    Private mvarIdentifyFields As IdentifyFields
    Private mvarIdentifyParent As IdentifyParent
    Private mvarOutputDesign As OutputDesign

    ''' <summary>
    ''' Called from New, so each instance starts with all eight fields already created.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mvarAreaDef = New AreaDef
        mvarDesignerAreasFields = New DesignerAreasFields
        mvarDesign = New Design
        mvarIdentify = New Identify
        mvarIdentifyFields = New IdentifyFields
        mvarIdentifyParent = New IdentifyParent
        mvarOutputDesign = New OutputDesign
        Data = New DataLayer
    End Sub

    ''' <summary>
    ''' Runs from Finalize, so when it runs depends on the garbage collector and not on the caller.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarOutputDesign = Nothing
        mvarIdentifyParent = Nothing
        mvarIdentifyFields = Nothing
        mvarIdentify = Nothing
        mvarDesign = Nothing
        mvarDesignerAreasFields = Nothing
        mvarAreaDef = Nothing
        Data = Nothing
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

End Class
End Namespace
