' Lets the user pick one output design from a combo box and exposes the chosen design's ID and
' description. The constructor sets localized captions through the main form's regional settings,
' then LoadCombo reads the design records and binds them to the combo. Callers read OutDesignID
' and OutDesignDescription once an item is selected.
Imports PC_Designer.CLS.Globals
Public Class FrmOutDesignOption

    Private ReadOnly MainForm As GUI.MainForm

    ''' <summary>
    ''' Casts the selected bound item to XMLStructure; with no selection the cast gives Nothing and
    ''' reading XSID throws.
    ''' </summary>
    Public ReadOnly Property OutDesignID() As Integer
        Get
            Return (CType(Me.cmbOutDesigns.SelectedItem, GUI.XMLStructure)).XSID
        End Get
    End Property
    Public ReadOnly Property OutDesignDescription() As String
        Get
            Return (CType(Me.cmbOutDesigns.SelectedItem, GUI.XMLStructure)).XSDESC
        End Get
    End Property

    Private OutputDesign As CLS.OutputDesign
    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, Label1.Name)
        lblOutDesign.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Title")
        btnSave.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVECR", "BO_SAVECR")
        btnClose.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmHelpFormat", "CmdClose")
        Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Title")
        LoadCombo()
    End Sub

    Private Sub FrmOutDesignOption_Load(ByVal sender As Object, ByVal e As EventArgs)
        CancelForm = True
        LoadCombo()
    End Sub


    Private Sub LoadCombo()
        Me.cmbOutDesigns.Items.Clear()
        OutputDesign = New CLS.OutputDesign
        ' The design records are read with DSGValue, and DesignIndex then picks which design
        ' ShortName and OutputDesign_Renamed report.
        OutputDesign.RecordRead(DSGValue)
        OutputDesign.DesignIndex = 1
        Dim outDesigns As IList(Of GUI.XMLStructure) = New List(Of GUI.XMLStructure)
        Dim tmpXMLStructure As GUI.XMLStructure
        ' DesignIndex starts at 1, so with DesignCount 3 the loop copies designs 1, 2 and 3 and
        ' stops when the index reaches 4.
        Do While OutputDesign.DesignCount >= OutputDesign.DesignIndex
            Me.cmbOutDesigns.Items.Add(OutputDesign)
            tmpXMLStructure = New GUI.XMLStructure
            tmpXMLStructure.XSDESC = OutputDesign.ShortName
            tmpXMLStructure.XSID = OutputDesign.OutputDesign_Renamed
            outDesigns.Add(tmpXMLStructure)
            OutputDesign.DesignIndex += 1
        Loop
        Me.cmbOutDesigns.DisplayMember = "XSDESC"
        Me.cmbOutDesigns.ValueMember = "XSID"
        ' Once bound, the combo's entries come from outDesigns, so SelectedItem is an XMLStructure
        ' that shows XSDESC and uses XSID as its value.
        Me.cmbOutDesigns.DataSource = outDesigns
    End Sub


    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

End Class
