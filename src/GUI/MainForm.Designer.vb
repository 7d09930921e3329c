Namespace GUI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private ITM00020 As System.Windows.Forms.Button
    Private ITM00011 As System.Windows.Forms.Button
    Private ITM00021 As System.Windows.Forms.Button
    Private ITM0011 As System.Windows.Forms.Button
    Private ITM0012 As System.Windows.Forms.Button
    Private BoAbout As System.Windows.Forms.Button
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private sbMain As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private _MainForm_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private _MainForm_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private _MainForm_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private _MainForm_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private ultraGridBagLayoutPanel1 As Infragistics.Win.Misc.UltraGridBagLayoutPanel
    Private pictureBox1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim gridBagConstraint1 As Infragistics.Win.Layout.GridBagConstraint = New Infragistics.Win.Layout.GridBagConstraint()
        Dim ultraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ultraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ultraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ultraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ultraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ultraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ultraStatusPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ribbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("General", "General")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Settings", "Settings")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FTP Server")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Language")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("FTP", "FTP")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Get Data From Host")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Send Data To Host")
        Dim ribbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Identify and Design", "Identify and Design")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1", "")
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Design Template")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2", "")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Load Design")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Design")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FTP Server")
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Language")
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Send Data To Host")
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Get Data From Host")
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Design Template")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Load Design")
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Properties")
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Design")
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Identify and Design Form")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ITM00020 = New System.Windows.Forms.Button()
        Me.ITM00011 = New System.Windows.Forms.Button()
        Me.ITM00021 = New System.Windows.Forms.Button()
        Me.ITM0011 = New System.Windows.Forms.Button()
        Me.ITM0012 = New System.Windows.Forms.Button()
        Me.BoAbout = New System.Windows.Forms.Button()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.ultraGridBagLayoutPanel1 = New Infragistics.Win.Misc.UltraGridBagLayoutPanel()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.sbMain = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.flowLayoutPanel1.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        CType(Me.ultraGridBagLayoutPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ultraGridBagLayoutPanel1.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flowLayoutPanel1
        '
        Me.flowLayoutPanel1.Controls.Add(Me.ITM00020)
        Me.flowLayoutPanel1.Controls.Add(Me.ITM00011)
        Me.flowLayoutPanel1.Controls.Add(Me.ITM00021)
        Me.flowLayoutPanel1.Controls.Add(Me.ITM0011)
        Me.flowLayoutPanel1.Controls.Add(Me.ITM0012)
        Me.flowLayoutPanel1.Controls.Add(Me.BoAbout)
        Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.flowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
        Me.flowLayoutPanel1.Size = New System.Drawing.Size(757, 92)
        Me.flowLayoutPanel1.TabIndex = 0
        Me.flowLayoutPanel1.Visible = False
        '
        'ITM00020
        '
        Me.ITM00020.Image = Global.PC_Designer.Properties.Resources._2downarrow
        Me.ITM00020.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ITM00020.Location = New System.Drawing.Point(3, 3)
        Me.ITM00020.Name = "ITM00020"
        Me.ITM00020.Size = New System.Drawing.Size(120, 83)
        Me.ITM00020.TabIndex = 0
        Me.ITM00020.Text = "Get Data From Host"
        Me.ITM00020.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ITM00020.UseVisualStyleBackColor = True
        AddHandler Me.ITM00020.Click, New System.EventHandler(AddressOf Me.GetDataFromHost_Click)
        '
        'ITM00011
        '
        Me.ITM00011.Location = New System.Drawing.Point(129, 3)
        Me.ITM00011.Name = "ITM00011"
        Me.ITM00011.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ITM00011.Size = New System.Drawing.Size(120, 83)
        Me.ITM00011.TabIndex = 1
        Me.ITM00011.Text = "Identify and Design"
        Me.ITM00011.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ITM00011.UseVisualStyleBackColor = True
        AddHandler Me.ITM00011.Click, New System.EventHandler(AddressOf Me.IdentifyAndDesign_Click)
        '
        'ITM00021
        '
        Me.ITM00021.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM00021.Image = Global.PC_Designer.Properties.Resources._2uparrow
        Me.ITM00021.Location = New System.Drawing.Point(255, 3)
        Me.ITM00021.Name = "ITM00021"
        Me.ITM00021.Size = New System.Drawing.Size(120, 83)
        Me.ITM00021.TabIndex = 2
        Me.ITM00021.Text = "Send Data To Host"
        Me.ITM00021.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ITM00021.UseVisualStyleBackColor = True
        AddHandler Me.ITM00021.Click, New System.EventHandler(AddressOf Me.SendDataToHost_Click)
        '
        'ITM0011
        '
        Me.ITM0011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM0011.Image = Global.PC_Designer.Properties.Resources.user
        Me.ITM0011.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ITM0011.Location = New System.Drawing.Point(381, 3)
        Me.ITM0011.Name = "ITM0011"
        Me.ITM0011.Size = New System.Drawing.Size(120, 83)
        Me.ITM0011.TabIndex = 3
        Me.ITM0011.Text = "Language"
        Me.ITM0011.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ITM0011.UseVisualStyleBackColor = True
        AddHandler Me.ITM0011.Click, New System.EventHandler(AddressOf Me.Language_Click)
        '
        'ITM0012
        '
        Me.ITM0012.Image = Global.PC_Designer.Properties.Resources.configure
        Me.ITM0012.Location = New System.Drawing.Point(507, 3)
        Me.ITM0012.Name = "ITM0012"
        Me.ITM0012.Size = New System.Drawing.Size(120, 83)
        Me.ITM0012.TabIndex = 4
        Me.ITM0012.Text = "FTP Server"
        Me.ITM0012.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ITM0012.UseVisualStyleBackColor = True
        AddHandler Me.ITM0012.Click, New System.EventHandler(AddressOf Me.FtpServer_Click)
        '
        'BoAbout
        '
        Me.BoAbout.Location = New System.Drawing.Point(3, 92)
        Me.BoAbout.Name = "BoAbout"
        Me.BoAbout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.BoAbout.Size = New System.Drawing.Size(130, 83)
        Me.BoAbout.TabIndex = 6
        Me.BoAbout.Text = "About"
        Me.BoAbout.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BoAbout.UseVisualStyleBackColor = True
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.ultraGridBagLayoutPanel1)
        Me.groupBox1.Controls.Add(Me.sbMain)
        Me.groupBox1.Controls.Add(Me.flowLayoutPanel1)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox1.Location = New System.Drawing.Point(4, 156)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(763, 446)
        Me.groupBox1.TabIndex = 2
        Me.groupBox1.TabStop = False
        '
        'ultraGridBagLayoutPanel1
        '
        Me.ultraGridBagLayoutPanel1.Controls.Add(Me.pictureBox1)
        Me.ultraGridBagLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ultraGridBagLayoutPanel1.Location = New System.Drawing.Point(3, 108)
        Me.ultraGridBagLayoutPanel1.Name = "ultraGridBagLayoutPanel1"
        Me.ultraGridBagLayoutPanel1.Size = New System.Drawing.Size(757, 312)
        Me.ultraGridBagLayoutPanel1.TabIndex = 9
        gridBagConstraint1.Fill = Infragistics.Win.Layout.FillType.Both
        gridBagConstraint1.OriginX = 0
        gridBagConstraint1.OriginY = 0
        Me.ultraGridBagLayoutPanel1.SetGridBagConstraint(Me.pictureBox1, gridBagConstraint1)
        Me.pictureBox1.Image = Global.PC_Designer.Properties.Resources.i4splitt_box_print_en
        Me.pictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.pictureBox1.Name = "pictureBox1"
        Me.ultraGridBagLayoutPanel1.SetPreferredSize(Me.pictureBox1, New System.Drawing.Size(805, 421))
        Me.pictureBox1.Size = New System.Drawing.Size(757, 312)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureBox1.TabIndex = 9
        Me.pictureBox1.TabStop = False
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(3, 420)
        Me.sbMain.Name = "sbMain"
        ultraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        ultraStatusPanel2.DateTimeFormat = "dd/MM/yyyy"
        ultraStatusPanel2.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        ultraStatusPanel2.KeyStateInfo.OnText = "INS"
        ultraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Date
        ultraStatusPanel3.DateTimeFormat = "HH:mm"
        ultraStatusPanel3.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        ultraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Time
        ultraStatusPanel4.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.CapsLock
        ultraStatusPanel4.KeyStateInfo.OnText = "CAPS"
        ultraStatusPanel4.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        ultraStatusPanel4.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        ultraStatusPanel5.KeyStateInfo.OnText = "NUM"
        ultraStatusPanel5.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        ultraStatusPanel5.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        ultraStatusPanel6.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.Insert
        ultraStatusPanel6.KeyStateInfo.OnText = "INS"
        ultraStatusPanel6.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        ultraStatusPanel6.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        ultraStatusPanel7.KeyStateInfo.Key = Infragistics.Win.UltraWinStatusBar.KeyState.ScrollLock
        ultraStatusPanel7.KeyStateInfo.OnText = "SCRL"
        ultraStatusPanel7.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        ultraStatusPanel7.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.KeyState
        Me.sbMain.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {ultraStatusPanel1, ultraStatusPanel2, ultraStatusPanel3, ultraStatusPanel4, ultraStatusPanel5, ultraStatusPanel6, ultraStatusPanel7})
        Me.sbMain.Size = New System.Drawing.Size(757, 23)
        Me.sbMain.TabIndex = 8
        '
        'groupBox2
        '
        Me.groupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox2.Location = New System.Drawing.Point(4, 156)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(763, 446)
        Me.groupBox2.TabIndex = 9
        Me.groupBox2.TabStop = False
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 4
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 156)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(4, 446)
        Me._MainForm_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManager1
        '
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.ApplicationMenuButtonImage = Global.PC_Designer.Properties.Resources.dranodor_logo_mRand
        RibbonGroup1.Key = "Settings"
        RibbonGroup1.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonGroup2.Key = "FTP"
        RibbonGroup2.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        ribbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        ribbonTab1.Key = "General"
        RibbonGroup3.Key = "ribbonGroup1"
        RibbonGroup3.LayoutAlignment = Infragistics.Win.UltraWinToolbars.RibbonGroupLayoutAlignment.Center
        RibbonGroup3.LayoutDirection = Infragistics.Win.UltraWinToolbars.RibbonGroupToolLayoutDirection.Vertical
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ComboBoxTool1})
        RibbonGroup4.Key = "ribbonGroup2"
        RibbonGroup4.LayoutAlignment = Infragistics.Win.UltraWinToolbars.RibbonGroupLayoutAlignment.Center
        RibbonGroup4.LayoutDirection = Infragistics.Win.UltraWinToolbars.RibbonGroupToolLayoutDirection.Vertical
        RibbonGroup4.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        ribbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup3, RibbonGroup4})
        ribbonTab2.Key = "Identify and Design"
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ribbonTab1, ribbonTab2})
        Me.ultraToolbarsManager1.Ribbon.TabItemToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9})
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        appearance1.Image = CType(resources.GetObject("appearance1.Image"), Object)
        ButtonTool10.SharedProps.AppearancesLarge.Appearance = appearance1
        ButtonTool10.SharedProps.Caption = "FTP Server"
        ButtonTool10.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        appearance2.Image = CType(resources.GetObject("appearance2.Image"), Object)
        ButtonTool11.SharedProps.AppearancesLarge.Appearance = appearance2
        ButtonTool11.SharedProps.Caption = "Language"
        appearance3.Image = CType(resources.GetObject("appearance3.Image"), Object)
        ButtonTool12.SharedProps.AppearancesLarge.Appearance = appearance3
        ButtonTool12.SharedProps.Caption = "Send Data To Host"
        appearance4.Image = Global.PC_Designer.Properties.Resources.folder_downloads
        ButtonTool13.SharedProps.AppearancesLarge.Appearance = appearance4
        ButtonTool13.SharedProps.Caption = "Get Data From Host"
        ComboBoxTool2.AutoComplete = True
        ComboBoxTool2.SharedProps.Caption = "cmbDesign"
        ComboBoxTool2.Text = "Design Template"
        ComboBoxTool2.ValueList = ValueList1
        appearance5.Image = CType(resources.GetObject("appearance5.Image"), Object)
        ButtonTool14.SharedProps.AppearancesLarge.Appearance = appearance5
        ButtonTool14.SharedProps.Caption = "Load Design"
        ButtonTool14.SharedProps.Spring = True
        appearance6.Image = CType(resources.GetObject("appearance6.Image"), Object)
        ButtonTool15.SharedProps.AppearancesLarge.Appearance = appearance6
        ButtonTool15.SharedProps.Caption = "Save"
        appearance7.Image = CType(resources.GetObject("appearance7.Image"), Object)
        ButtonTool16.SharedProps.AppearancesLarge.Appearance = appearance7
        ButtonTool16.SharedProps.Caption = "Properties"
        appearance8.Image = CType(resources.GetObject("appearance8.Image"), Object)
        ButtonTool17.SharedProps.AppearancesLarge.Appearance = appearance8
        ButtonTool17.SharedProps.Caption = "Design"
        ButtonTool18.SharedProps.Caption = "Identify and Design Form"
        appearance9.Image = Global.PC_Designer.Properties.Resources.contents
        ButtonTool19.SharedProps.AppearancesSmall.AppearanceOnRibbonGroup = appearance9
        appearance10.Image = Global.PC_Designer.Properties.Resources.contents
        ButtonTool19.SharedProps.AppearancesSmall.AppearanceOnToolbar = appearance10
        ButtonTool19.SharedProps.Caption = "About"
        ButtonTool19.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ComboBoxTool2, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19})
        AddHandler Me.ultraToolbarsManager1.ToolClick, New Infragistics.Win.UltraWinToolbars.ToolClickEventHandler(AddressOf Me.ultraToolbarsManager1_ToolClick)
        AddHandler Me.ultraToolbarsManager1.BeforeRibbonTabSelected, New Infragistics.Win.UltraWinToolbars.BeforeRibbonTabSelectedEventHandler(AddressOf Me.ultraToolbarsManager1_BeforeRibbonTabSelected)
        AddHandler Me.ultraToolbarsManager1.AfterApplicationMenuDropDown, New System.EventHandler(AddressOf Me.ultraToolbarsManager1_AfterApplicationMenuDropDown)
        AddHandler Me.ultraToolbarsManager1.AfterApplicationMenuCloseUp, New System.EventHandler(AddressOf Me.ultraToolbarsManager1_AfterApplicationMenuCloseUp)
        AddHandler Me.ultraToolbarsManager1.BeforeApplicationMenuDropDown, New System.ComponentModel.CancelEventHandler(AddressOf Me.ultraToolbarsManager1_BeforeApplicationMenuDropDown)
        AddHandler Me.ultraToolbarsManager1.AfterRibbonTabSelected, New Infragistics.Win.UltraWinToolbars.RibbonTabEventHandler(AddressOf Me.ultraToolbarsManager1_AfterRibbonTabSelected)
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 4
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(767, 156)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(4, 446)
        Me._MainForm_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        '
        '_MainForm_Toolbars_Dock_Area_Top
        '
        Me._MainForm_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._MainForm_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._MainForm_Toolbars_Dock_Area_Top.Name = "_MainForm_Toolbars_Dock_Area_Top"
        Me._MainForm_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(771, 156)
        Me._MainForm_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManager1
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 4
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 602)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(771, 4)
        Me._MainForm_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 606)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Design Print Reports"
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.MainForm_Load)
        AddHandler Me.Activated, New System.EventHandler(AddressOf Me.MainForm_Activated)
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        CType(Me.ultraGridBagLayoutPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ultraGridBagLayoutPanel1.ResumeLayout(False)
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private components As System.ComponentModel.IContainer = Nothing
End Class
End Namespace
