' Dialog that creates or edits one Design record holding an Id, a short name and a description.
' DSGValue chooses the mode: above 0, the record with that value is loaded and updated; otherwise
' a new record is prepared with a proposed Id. Save starts disabled, and CheckSelection enables it
' when a field is left. Save then writes the fields through Design and closes the dialog.
Imports PC_Designer.CLS

Public Class FrmDesignOnly
    Private ReadOnly MainForm As GUI.MainForm
    ''' <summary>
    ''' Created in Load, so the handlers below rely on Load having run.
    ''' </summary>
    Private Design_Renamed As Design

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub Id_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Id.TextChanged

    End Sub

    Private Sub BO_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_SAVE.Click
        ' A DSGValue above 0 means editing an existing record, and 0 (no design chosen) means
        ' inserting a new record.
        If DSGValue > 0 Then
            Design_Renamed.ShortName = ShortName.Text
            Design_Renamed.Description = Description.Text
            ' The update is keyed by DSGValue, so the Id box is not read in this mode.
            Design_Renamed.RecordUpdate(DSGValue)
            Me.Close()
        End If
        If DSGValue <= 0 Then
            ' An Id that is not a whole number is refused, and the dialog stays open.
            If Not Integer.TryParse(Id.Text, Design_Renamed.Id) Then
                MainForm.Messages.Error_Renamed(Me, MainForm.RegionalSettings.StringOutput(2, 22, "", ""))
                Exit Sub
            End If
            Design_Renamed.ShortName = ShortName.Text
            Design_Renamed.Description = Description.Text
            Design_Renamed.RecordInsert(Design_Renamed.Id)
            Me.Close()
        End If
        Me.Close()
    End Sub
    Private Sub ProcessInsert()

        ' The next free ID is proposed, and Save stays disabled until CheckSelection enables it.
        Id.Text = Design_Renamed.RetrieveNextID.ToString
        ShortName.Text = ""
        Description.Text = ""
        BO_SAVE.Enabled = False

    End Sub
    Private Sub ProcessUpdate()

        ' Loading the record also keeps its stored values in Design, and CheckSelection compares
        ' the boxes against them.
        Design_Renamed.RecordRead(DSGValue)
        Id.Text = Design_Renamed.Id.ToString
        ShortName.Text = Design_Renamed.ShortName
        Description.Text = Design_Renamed.Description
        BO_SAVE.Enabled = False
    End Sub

    Private Sub CheckSelection()
        ' Runs only while Save is disabled, so once Save is enabled it stays enabled even if the
        ' text is changed back.
        If DSGValue > 0 AndAlso BO_SAVE.Enabled = False Then
            If ShortName.Text <> Design_Renamed.ShortName Then
                BO_SAVE.Enabled = True
            Else
                If Description.Text <> Design_Renamed.Description Then
                    BO_SAVE.Enabled = True
                End If
            End If
        End If
        ' A new record needs only a non-empty short name; the description may stay empty.
        If DSGValue <= 0 AndAlso BO_SAVE.Enabled = False Then
            If ShortName.Text.Length > 0 Then
                BO_SAVE.Enabled = True
            Else

            End If
        End If
    End Sub

    Private Sub ShortName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShortName.Leave
        ' The check runs when focus leaves the box, not on each keystroke.
        CheckSelection()
    End Sub

    Private Sub Description_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Description.Leave
        CheckSelection()
    End Sub

    Private Sub FrmDesignOnly_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Design_Renamed = New Design

        If DSGValue <= 0 Then
            ProcessInsert()
        Else
            ProcessUpdate()
        End If

        ' The title is looked up by this form's Name, while the labels share the entries keyed by
        ' FrmDesign.
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Name, "FormTitle")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label1")
        Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label2")
        Label3.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label3")
        BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
    End Sub

End Class
