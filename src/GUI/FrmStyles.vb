Option Explicit On
Option Strict On
Imports PC_Designer.CLS

Namespace GUI
''' <summary>
''' The styles (I4IOFP) of one output design: FrmDesign sets the design and output design before
''' showing it. A style is identified by its name within the output design.
''' </summary>
Public Class FrmStyles
    Private ReadOnly MainForm As MainForm
    Private DesignIO_Renamed As CLS.DesignIO
    Private StatusOPR As String

    Public Property FrmDesignID As String
    Public Property FrmDesignDescription As String
    Public Property FrmDesignODesignId As String
    Public Property FrmDesignODescr As String


    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub FrmStyles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DesignIO_Renamed = New CLS.DesignIO

        Id.Text = FrmDesignID
        Description.Text = FrmDesignDescription
        ODesignId.Text = FrmDesignODesignId
        ODescr.Text = FrmDesignODescr

        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "FormTitle")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label2")
        Label3.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label3")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label4")
        Label5.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label5")
        Label6.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label6")
        Label7.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label7")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label8")
        Label9.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label9")

        BO_NEW.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_NEW", "BO_NEW")
        BO_DEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_SAVE1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")

        ' The columns show the same texts as the edit fields below the list.
        StyleGrid.Columns.Item(0).Text = Label5.Text
        StyleGrid.Columns.Item(1).Text = Label6.Text
        StyleGrid.Columns.Item(2).Text = Label7.Text
        StyleGrid.Columns.Item(3).Text = Label8.Text
        StyleGrid.Columns.Item(4).Text = Label9.Text

        LoadGrid()
    End Sub

    Private Sub LoadGrid()
        SetEditing(False)
        OStyleName.Text = ""
        OStyleDesc.Text = ""
        OFontName.Text = ""
        OFontSize.Text = ""
        OFontType.Text = ""
        StyleGrid.Items.Clear()

        Dim item As ListViewItem
        ' RecordReadOne leaves the rows of an earlier read in place when it finds none, so the
        ' loop runs to RowsTotal, which is 0 then.
        DesignIO_Renamed.RecordReadOne(CInt(Fix(Val(Id.Text))), CInt(Fix(Val(ODesignId.Text))))
        DesignIO_Renamed.DesignIndex = 1
        Do While DesignIO_Renamed.RowsTotal >= DesignIO_Renamed.DesignIndex
            item = StyleGrid.Items.Add(DesignIO_Renamed.StyleName)
            item.SubItems.Add(DesignIO_Renamed.StyleDesc)
            item.SubItems.Add(DesignIO_Renamed.FontName)
            item.SubItems.Add(DesignIO_Renamed.FontSize.ToString())
            item.SubItems.Add(DesignIO_Renamed.FontType)
            DesignIO_Renamed.DesignIndex = DesignIO_Renamed.DesignIndex + 1
        Loop
    End Sub

    ''' <summary>
    ''' Enables the edit fields and Save. The name is the key of a style, so it can only be typed
    ''' for a new one.
    ''' </summary>
    Private Sub SetEditing(ByVal editing As Boolean)
        OStyleName.Enabled = editing
        OStyleName.ReadOnly = (StatusOPR <> "Insert")
        OStyleDesc.Enabled = editing
        OFontName.Enabled = editing
        OFontSize.Enabled = editing
        OFontType.Enabled = editing
        BO_SAVE1.Enabled = editing
    End Sub

    Private Sub BO_NEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StatusOPR = "Insert"
        StyleGrid.SelectedItems.Clear()
        SetEditing(True)
        OStyleName.Text = ""
        OStyleDesc.Text = ""
        OFontName.Text = ""
        OFontSize.Text = ""
        OFontType.Text = ""
        OStyleName.Focus()
    End Sub

    ''' <summary>Copies the selected style into the edit fields for a change.</summary>
    Private Sub StyleGrid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StyleGrid.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        StatusOPR = "Update"
        SetEditing(True)
        Dim item As ListViewItem = StyleGrid.SelectedItems(0)
        OStyleName.Text = item.Text
        OStyleDesc.Text = item.SubItems(1).Text
        OFontName.Text = item.SubItems(2).Text
        OFontSize.Text = item.SubItems(3).Text
        OFontType.Text = item.SubItems(4).Text
    End Sub

    Private Sub BO_SAVE1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A style is keyed by its name, so a new one needs a name not yet listed.
        If StatusOPR = "Insert" Then
            If OStyleName.Text.Trim() = "" Then
                MainForm.Messages.Information_Renamed(Me.MainForm, Me.MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "NameEmpty"))
                Exit Sub
            End If
            If StyleGrid.Items.Cast(Of ListViewItem).Any(Function(item) String.Equals(item.Text.Trim(), OStyleName.Text.Trim(), StringComparison.OrdinalIgnoreCase)) Then
                MainForm.Messages.Information_Renamed(Me.MainForm, Me.MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "NameExists"))
                Exit Sub
            End If
        End If
        ' Count and index are set to 1 so the record calls act on this single entry.
        DesignIO_Renamed.DesignCount = 1
        DesignIO_Renamed.DesignIndex = 1
        DesignIO_Renamed.InputDesign = CInt(Fix(Val(Id.Text)))
        DesignIO_Renamed.OutputDesign = CInt(Fix(Val(ODesignId.Text)))
        DesignIO_Renamed.StyleName = OStyleName.Text
        DesignIO_Renamed.StyleDesc = OStyleDesc.Text
        DesignIO_Renamed.FontName = OFontName.Text
        DesignIO_Renamed.FontSize = CInt(Fix(Val(OFontSize.Text)))
        DesignIO_Renamed.FontType = OFontType.Text
        If StatusOPR = "Insert" Then
            DesignIO_Renamed.RecordInsertOne()
        End If
        If StatusOPR = "Update" Then
            DesignIO_Renamed.RecordUpdateOne(CInt(Fix(Val(Id.Text))), CInt(Fix(Val(ODesignId.Text))), OStyleName.Text)
        End If
        StatusOPR = ""
        LoadGrid()
    End Sub

    Private Sub BO_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If StyleGrid.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If MainForm.Messages.Confirmation(Me.MainForm, Me.MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then
            DesignIO_Renamed.RecordDeleteOne(CInt(Fix(Val(Id.Text))), CInt(Fix(Val(ODesignId.Text))), StyleGrid.SelectedItems(0).Text)
        End If
        StatusOPR = ""
        LoadGrid()
    End Sub

End Class
End Namespace
