Namespace GUI
''' <summary>
''' Plain data holder with three properties, each backed by a private field and set without checks.
''' A new instance starts with an empty description and zero for both integers.
''' </summary>
Public Class XMLStructure

#Region "Variables"
    Private m_xSDESC As String = ""
    Private m_xSXMID As Integer = 0
    Private m_xSID As Integer = 0
#End Region

#Region "Property"
    Public Property XSDESC() As String
        Get
            Return m_xSDESC
        End Get
        Set(ByVal Value As String)
            m_xSDESC = Value
        End Set
    End Property

    Public Property XSXMID() As Integer
        Get
            Return m_xSXMID
        End Get
        Set(ByVal Value As Integer)
            m_xSXMID = Value
        End Set
    End Property

    Public Property XSID() As Integer
        Get
            Return m_xSID
        End Get
        Set(ByVal Value As Integer)
            m_xSID = Value
        End Set
    End Property
#End Region

End Class
End Namespace
