Namespace GUI
''' <summary>
''' Dialog that shows the current line content and lets the user mark a span in it. The caller may
''' set PosStart and Length before showing it, and reads PosStart, PosEnd, Length and SelectedText
''' after it closes.
''' </summary>
Public Class FrmContentField
    Private ReadOnly MainForm As MainForm

#Region "Variables"
    ''' <summary>
    ''' Positions are held as strings in 1-based form, unlike the 0-based selection of the TextBox.
    ''' </summary>
    Private m_length As String = ""
    Private m_posEnd As String = ""
    Private m_posStart As String = ""
    Private m_selectedText As String = ""
#End Region

    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

#Region "Property"
    Public Property PosEnd() As String
        Get
            Return m_posEnd
        End Get
        Set(ByVal Value As String)
            m_posEnd = Value
        End Set
    End Property
    Public Property Length() As String
        Get
            Return m_length
        End Get
        Set(ByVal Value As String)
            m_length = Value
        End Set
    End Property
    Public Property PosStart() As String
        Get
            Return m_posStart
        End Get
        Set(ByVal Value As String)
            m_posStart = Value
        End Set
    End Property
    Public Property SelectedText() As String
        Get
            Return m_selectedText
        End Get
        Set(ByVal Value As String)
            m_selectedText = Value
        End Set
    End Property
#End Region

#Region "Functions"
    Private Sub FrmContentField_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmContent", "Title")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 1, "frmContent", "Label1")
        Me.txtContent.Text = PC_Designer.CLS.LineContent
        ' Restores an earlier selection: PosStart "5" becomes SelectionStart 4. Length must then
        ' hold an integer string, or Short.Parse throws.
        If m_posStart.Length > 0 Then
            Me.txtContent.SelectionStart = CInt(Fix(Double.Parse(m_posStart) - 1))
            Me.txtContent.SelectionLength = Short.Parse(Length)
        End If
    End Sub

    Private Sub BO_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtContent.SelectionLength > 0 Then My.Computer.Clipboard.SetText(txtContent.SelectedText)
        ' With SelectionStart 4 and SelectionLength 3, this stores PosStart "5", PosEnd "7" (an
        ' inclusive end) and Length "3". Load turns these values back into the same selection.
        PosStart = Convert.ToString(txtContent.SelectionStart + 1)
        PosEnd = Convert.ToString(txtContent.SelectionLength + txtContent.SelectionStart)
        Length = txtContent.SelectionLength.ToString
        m_selectedText = txtContent.SelectedText
        Me.Close()
    End Sub
#End Region


End Class
End Namespace
