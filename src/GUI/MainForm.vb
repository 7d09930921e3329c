' Hosts the main ribbon window: it sets the localized captions for menu items, ribbon tabs, groups
' and toolbar buttons, embeds a LoadSpoolFileControl in groupBox2, and routes toolbar clicks
' either to modal dialogs or to that control. MainForm_Load replaces Param, RegionalSettings and
' Messages and runs the caption pass through MainForm_Activated. It then picks the combo tool and
' creates the spool control, so cmbDesign and spoolFileControl are set only after load. The
' caption pass also stores button references in public fields and, after ten or more imports,
' compacts the database and resets the import counters. Language_Click reruns the same pass after
' the language dialog closes.
Imports System.Configuration
Imports Infragistics.Win.UltraWinToolbars
Imports PC_Designer.CLS

Namespace GUI
Public Class MainForm


#Region "Global Objects"

    ''' <summary>
    ''' Created by the field initializers and replaced again in MainForm_Load. RegionalSettings
    ''' supplies the caption strings, and Param holds the import counters that Activate checks.
    ''' </summary>
    Public Messages As New Messages()
    Public Param As New Parameters
    Public RegionalSettings As New Regional
    ''' <summary>
    ''' Created in MainForm_Load and placed inside groupBox2. It is Nothing until then, and the Load
    ''' Design, Save, Properties and Design clicks and Language_Click all call into it.
    ''' </summary>
    Public spoolFileControl As LoadSpoolFileControl

    Public InputConfigSection As Hashtable
    Public OutputConfigSection As Hashtable

    ''' <summary>
    ''' cmbDesign is the first ComboBoxTool found at load. comboBox is a scratch variable reused by
    ''' the load loop and by cmbDesign_ToolValueChanged.
    ''' </summary>
    Public cmbDesign As Infragistics.Win.UltraWinToolbars.ComboBoxTool
    Private comboBox As Infragistics.Win.UltraWinToolbars.ComboBoxTool
    ''' <summary>
    ''' Activate sets these from the tools keyed "Design", "Load Design", "Properties" and "Save".
    ''' Each stays Nothing if no tool has that key.
    ''' </summary>
    Public DesignButton As Infragistics.Win.UltraWinToolbars.ButtonTool
    Public LoadButton As Infragistics.Win.UltraWinToolbars.ButtonTool
    Public PropertiesButton As Infragistics.Win.UltraWinToolbars.ButtonTool
    Public SaveButton As Infragistics.Win.UltraWinToolbars.ButtonTool

#End Region

    Public Sub New()

        ' The sections are read by name before InitializeComponent runs. GetSection returns
        ' Nothing when a section is absent from the configuration file.
        InputConfigSection = ConfigurationManager.GetSection("Input")
        OutputConfigSection = ConfigurationManager.GetSection("Output")
       
        Messages = New Messages()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Each dialog handler shows its form modally with this window as owner and disposes it after
    ''' ShowDialog returns, because a form closed from ShowDialog is hidden, not disposed.
    ''' </summary>
    Private Sub GetDataFromHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As Form = New FrmGetData
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub SendDataToHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As Form = New FrmPutData
        frm.ShowDialog(Me)
        frm.Dispose()
       
    End Sub


    Private Sub FtpServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As Form = New ConfigFTP
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub IdentifyAndDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
        Dim frm As Form = New LoadSpoolFile
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub Language_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As Form = New ConfigLanguage
        frm.ShowDialog(Me)
        frm.Dispose()

        ' Param and RegionalSettings are rebuilt only after the dialog closes, so Activate and the
        ' combo caption read from new instances. InitForm then lets the embedded control refresh
        ' itself.
        Param = New Parameters
        RegionalSettings = New Regional()
        Activate()
        cmbDesign.SharedProps.Caption = RegionalSettings.StringOutput(1, 0, "LoadSpoolFile", "Label6")
        spoolFileControl.InitForm()

    End Sub

    ''' <summary>
    ''' Order matters here. RegionalSettings must exist before the caption pass and the combo
    ''' caption. groupBox2 starts hidden until BeforeRibbonTabSelected shows it.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Param = New Parameters
        RegionalSettings = New Regional()
        Messages = New Messages()
        MainForm_Activated(Nothing, Nothing)

        ' Only the first ComboBoxTool found becomes cmbDesign, because Exit For stops the scan. If
        ' there is none, cmbDesign stays Nothing.
        For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In Me.ultraToolbarsManager1.Tools

            comboBox = TryCast(tool, Infragistics.Win.UltraWinToolbars.ComboBoxTool)
            If comboBox IsNot Nothing Then
                cmbDesign = comboBox
                cmbDesign.SharedProps.Caption = RegionalSettings.StringOutput(1, 0, "LoadSpoolFile", "Label6")
                cmbDesign.SharedProps.Width = 300
                Exit For
            End If
        Next tool

        spoolFileControl = New LoadSpoolFileControl
        spoolFileControl.Dock = DockStyle.Fill
        groupBox2.Controls.Add(spoolFileControl)


        groupBox2.Visible = False

        SetControlsBackGround(Me)
    End Sub


    ''' <summary>
    ''' Recursively gives ctrl and every nested child control the Office 2007 dark ribbon tab-area
    ''' colour, following the control tree depth-first.
    ''' </summary>
    Private Sub SetControlsBackGround(ByVal ctrl As Control)

        ctrl.BackColor = Infragistics.Win.Office2007ColorTable.Colors.RibbonTabAreaBackColorGradientDark


        For Each control As Control In ctrl.Controls


            SetControlsBackGround(control)
        Next control

    End Sub

    ''' <summary>
    ''' Forwards to Activate. MainForm_Load calls it with Nothing arguments to run the caption pass
    ''' once at startup.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

        Activate()
    End Sub

    ''' <summary>
    ''' This private Activate has the same name as Form.Activate, and unqualified Activate() calls
    ''' inside this class resolve to it.
    ''' </summary>
    Private Sub Activate()
        Text = RegionalSettings.StringOutput(1, 0, Name, "Title")
        ITM00020.Text = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00020")
        ITM00021.Text = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00021")
        ITM00011.Text = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00011")
        ITM0011.Text = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM0011")
        ITM0012.Text = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM0012")
        BoAbout.Text = RegionalSettings.StringOutput(1, 0, "About", "About")

        ' Tabs and groups are matched by Key, which does not change when Caption is translated, so
        ' this loop can run again after a language change.
        For Each tab As Infragistics.Win.UltraWinToolbars.RibbonTab In Me.ultraToolbarsManager1.Ribbon.Tabs
            If tab.Key = "Identify and Design" Then

                tab.Caption = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00011")
            End If
            If tab.Key = "General" Then

                For Each group As Infragistics.Win.UltraWinToolbars.RibbonGroup In tab.Groups
                    If group.Key = "Settings" Then

                        group.Caption = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00019")
                    End If

                    ' The FTP group copies the text just given to ITM0012, so the menu items above
                    ' must be filled first.
                    If group.Key = "FTP" Then
                        group.Caption = ITM0012.Text
                    End If
                Next group

                tab.Caption = RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00013")
            End If
        Next tab
        ' Each ButtonTool is captioned by its Key, and keys not listed keep their current caption.
        ' Several cases copy a menu item's text, which is why the menu items are set before this
        ' loop.
        For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In Me.ultraToolbarsManager1.Tools

            Dim _button As Infragistics.Win.UltraWinToolbars.ButtonTool
            _button = TryCast(tool, Infragistics.Win.UltraWinToolbars.ButtonTool)
            If _button IsNot Nothing Then
                Select Case _button.Key
                    Case "Load Design"
                        LoadButton = _button
                        _button.SharedProps.Caption = RegionalSettings.StringOutput(1, 0, "BO_LOAD", "BO_LOAD")

                    Case "Save"
                        _button.SharedProps.Caption = RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
                        SaveButton = _button

                    Case "Properties"
                        PropertiesButton = _button
                        _button.SharedProps.Caption = RegionalSettings.StringOutput(1, 0, "BO_PROP", "BO_PROP")
                    Case "Design"
                        DesignButton = _button
                        _button.SharedProps.Caption = RegionalSettings.StringOutput(1, 0, "BO_DESIGN", "BO_DESIGN")
                    Case "FTP Server"
                        _button.SharedProps.Caption = ITM0012.Text
                    Case "Get Data From Host"
                        _button.SharedProps.Caption = ITM00020.Text

                    Case "Identify and Design"
                        _button.SharedProps.Caption = ITM00011.Text
                    Case "Send Data To Host"
                        _button.SharedProps.Caption = ITM00021.Text
                    Case "Language"
                        _button.SharedProps.Caption = ITM0011.Text
                    Case "Settings"
                        _button.SharedProps.Caption = ITM0012.Text
                    Case "About"
                        _button.SharedProps.Caption = BoAbout.Text

                End Select
            End If
        Next tool

        ' An ImportTimes value above 9, that is 10 or more, triggers compaction of Database.mdb in
        ' the application directory, with TMPDatabase.mdb passed as the second path. Both counters
        ' are then zeroed and saved, so the next activation does not compact again. The status bar
        ' shows the compacting message only while the call runs.
        If Param.ImportTimes > 9 Then

            sbMain.Text = RegionalSettings.StringOutput(1, 0, "Compacting", "Compacting")
            CompactJetDatabase(New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\Database.mdb", New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\TMPDatabase.mdb")
            Param.ImportTimes_TMP = 0
            Param.ImportTimes = 0
            Param.SaveParameters()
            sbMain.Text = ""
        End If

    End Sub

    Private Sub cmbDesign_ToolValueChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs)

        comboBox = TryCast(e.Tool, Infragistics.Win.UltraWinToolbars.ComboBoxTool)
        If comboBox IsNot Nothing Then

        End If
    End Sub

    ''' <summary>
    ''' Dispatches by tool Key. Design actions go to spoolFileControl, and the rest open dialogs
    ''' through the click handlers, which ignore their Nothing arguments. "Settings" and "FTP
    ''' Server" both open ConfigFTP, and both Identify and Design keys open LoadSpoolFile. Keys that
    ''' are not listed do nothing.
    ''' </summary>
    Private Sub ultraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs)
        Select Case e.Tool.Key
            Case "About"
                Dim frm As New About
                frm.ShowDialog(Me)
                frm.Dispose()
            Case "Load Design"
                spoolFileControl.LoadDesignClicked()

            Case "Save"
                spoolFileControl.SaveClicked()

            Case "Properties"
                spoolFileControl.PropertiesClicked()
            Case "Design"
                spoolFileControl.DesignClicked()


            Case "FTP Server"
                FtpServer_Click(Nothing, Nothing)
            Case "Identify and Design Form"
                IdentifyAndDesign_Click(Nothing, Nothing)
            Case "Get Data From Host"
                GetDataFromHost_Click(Nothing, Nothing)
            Case "Identify and Design"
                IdentifyAndDesign_Click(Nothing, Nothing)
            Case "Send Data To Host"
                SendDataToHost_Click(Nothing, Nothing)


            Case "Language"
                Language_Click(Nothing, Nothing)
            Case "Settings"
                FtpServer_Click(Nothing, Nothing)
                
        End Select

    End Sub

    ''' <summary>
    ''' Runs before a tab becomes current. The Identify and Design tab shows groupBox2, which holds
    ''' the spool control, and hides groupBox1, while any other tab does the reverse.
    ''' </summary>
    Private Sub ultraToolbarsManager1_BeforeRibbonTabSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeRibbonTabSelectedEventArgs)
        If e.Tab.Key = "Identify and Design" Then
            groupBox1.Visible = False
            groupBox2.Visible = True
        Else
            groupBox1.Visible = True
            groupBox2.Visible = False
        End If
    End Sub

    Private Sub ultraToolbarsManager1_AfterRibbonTabSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.RibbonTabEventArgs)

    End Sub

    Private Sub pictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ultraToolbarsManager1_AfterApplicationMenuDropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ultraToolbarsManager1_AfterApplicationMenuCloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ultraToolbarsManager1_BeforeApplicationMenuDropDown(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Cancelling every drop-down keeps the ribbon's application menu from opening.
        e.Cancel = True
    End Sub
End Class
End Namespace
