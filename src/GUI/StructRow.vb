' Holds one node of a tree of rows, with integer keys XSID, XSPRTID, XSDSGN and XSXMID, the text
' fields XSDESC and XSTYPE, and a load state. Children sit in three separate lists, A, E and N,
' each holding further StructRow objects, so a row nests its descendants. The class only stores
' values and does not check that a child's XSPRTID matches the row whose list holds it.
Imports PC_Designer.Utilities
Namespace GUI
Public Class StructRow
    ''' <summary>
    ''' The child rows of type A (attributes).
    ''' </summary>
    Public Property AchildDataSource() As IList(Of StructRow)
        Get
            Return _achildDataSource
        End Get
        Set(ByVal value As IList(Of StructRow))
            _achildDataSource = value
        End Set
    End Property
    ''' <summary>
    ''' The child rows of type E (elements).
    ''' </summary>
    Public Property EchildDataSource() As IList(Of StructRow)
        Get
            Return _echildDataSource
        End Get
        Set(ByVal value As IList(Of StructRow))
            _echildDataSource = value
        End Set
    End Property
    ''' <summary>
    ''' Each child list starts as an empty List, so callers can add to it at once; a setter replaces
    ''' the whole reference, and the class does not stop it from being set to Nothing.
    ''' </summary>
    Private _achildDataSource As IList(Of StructRow) = New List(Of StructRow)
    Private _echildDataSource As IList(Of StructRow) = New List(Of StructRow)
    ''' <summary>
    ''' A new row starts as loaded until rowState is assigned.
    ''' </summary>
    Private _entityState As EntityState = EntityState.loaded
    Private _nchildDataSource As IList(Of StructRow) = New List(Of StructRow)

    Public Property rowState() As EntityState
        Get
            Return _entityState
        End Get
        Set(ByVal Value As EntityState)
            _entityState = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds a short debug text with a leading space. For example, XSID 5, XSDESC "Root" and
    ''' XSPRTID 0 give " XSID = 5 XSDESC = Root, XSPRTID = 0". A Nothing XSDESC adds no text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim t As String = ""
        t &= " XSID = " & _xSID
        t &= " XSDESC = " & Me.XSDESC
        t &= ", XSPRTID = " & Me.XSPRTID
        Return t

    End Function

    Public Property XSDESC() As String
        Get
            Return _xSDESC
        End Get
        Set(ByVal Value As String)
            _xSDESC = Value
        End Set
    End Property

    ''' <summary>
    ''' Third child list, with the same replace-on-set behavior as the A and E lists.
    ''' </summary>
    Public Property NchildDataSource() As IList(Of StructRow)
        Get
            Return _nchildDataSource
        End Get
        Set(ByVal Value As IList(Of StructRow))
            _nchildDataSource = Value
        End Set
    End Property

    Private _xSDESC As String

    Public Property XSDSGN() As Integer
        Get
            Return _xSDSGN
        End Get
        Set(ByVal Value As Integer)
            _xSDSGN = Value
        End Set
    End Property

    Private _xSDSGN As Integer

    Public Property XSID() As Integer
        Get
            Return _xSID
        End Get
        Set(ByVal Value As Integer)
            _xSID = Value
        End Set
    End Property

    Private _xSID As Integer

    Public Property XSPRTID() As Integer
        Get
            Return _xSPRTID
        End Get
        Set(ByVal Value As Integer)
            _xSPRTID = Value
        End Set
    End Property

    Private _xSPRTID As Integer

    Public Property XSTYPE() As String
        Get
            Return _xSTYPE
        End Get
        Set(ByVal Value As String)
            _xSTYPE = Value
        End Set
    End Property

    Private _xSTYPE As String

    Public Property XSXMID() As Integer
        Get
            Return _xSXMID
        End Get
        Set(ByVal Value As Integer)
            _xSXMID = Value
        End Set
    End Property

    Private _xSXMID As Integer

End Class
End Namespace
