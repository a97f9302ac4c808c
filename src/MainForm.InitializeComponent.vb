Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ExtendPiersCheckBox = New System.Windows.Forms.CheckBox
        Me.TextBox_SiphonK = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.CheckBox_DrawTailwater = New System.Windows.Forms.CheckBox
        Me.CheckBox_DrawGates = New System.Windows.Forms.CheckBox
        Me.CheckBox_DrawApproach = New System.Windows.Forms.CheckBox
        Me.UnitsLabel10 = New System.Windows.Forms.Label
        Me.UnitsLabelTemperature = New System.Windows.Forms.Label
        Me.UnitsLabel9 = New System.Windows.Forms.Label
        Me.UnitsLabel8 = New System.Windows.Forms.Label
        Me.Label_Temperature = New System.Windows.Forms.Label
        Me.TextBox_Temperature = New System.Windows.Forms.TextBox
        Me.TextBox_StructureName = New System.Windows.Forms.TextBox
        Me.Label_Description = New System.Windows.Forms.Label
        Me.TextBox_L3 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox_BedDrop = New System.Windows.Forms.TextBox
        Me.Label_BedDrop = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UnitsLabel16 = New System.Windows.Forms.Label
        Me.TextBox_DownDepth = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.CheckBox_MatchWidth_Tailwater = New System.Windows.Forms.CheckBox
        Me.RadioButton_RectangularTailwater = New System.Windows.Forms.RadioButton
        Me.RadioButton_TrapezoidalTailwater = New System.Windows.Forms.RadioButton
        Me.Label_hvTailwater = New System.Windows.Forms.Label
        Me.UnitsLabel12 = New System.Windows.Forms.Label
        Me.TextBox_b3 = New System.Windows.Forms.TextBox
        Me.TextBox_Z3 = New System.Windows.Forms.TextBox
        Me.Label_SideSlopeTailwater = New System.Windows.Forms.Label
        Me.Label_BaseWidthTailwater = New System.Windows.Forms.Label
        Me.TextBox_Width_Gates_and_Piers = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.UnitsLabel15 = New System.Windows.Forms.Label
        Me.TextBox_UpDepth = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.CheckBox_MatchWidth_Approach = New System.Windows.Forms.CheckBox
        Me.RadioButton_RectangularApproach = New System.Windows.Forms.RadioButton
        Me.RadioButton_TrapezoidalApproach = New System.Windows.Forms.RadioButton
        Me.Label_hvApproach = New System.Windows.Forms.Label
        Me.UnitsLabel11 = New System.Windows.Forms.Label
        Me.TextBox_b1 = New System.Windows.Forms.TextBox
        Me.TextBox_Z1 = New System.Windows.Forms.TextBox
        Me.Label_SideSlopeApproach = New System.Windows.Forms.Label
        Me.Label_BaseWidthApproach = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button_RedrawStructure = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TextBox_Kentrance = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox_Radial = New System.Windows.Forms.GroupBox
        Me.TextBox_GateHeight = New System.Windows.Forms.TextBox
        Me.UnitsLabel17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Labeldegrees = New System.Windows.Forms.Label
        Me.ButtonComputeArc = New System.Windows.Forms.Button
        Me.UnitsLabel3 = New System.Windows.Forms.Label
        Me.UnitsLabel2 = New System.Windows.Forms.Label
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.ComboBox_GateSeal = New System.Windows.Forms.ComboBox
        Me.TextBox_TrunnionHeight = New System.Windows.Forms.TextBox
        Me.Label_TrunnionHeight = New System.Windows.Forms.Label
        Me.TextBox_Radius = New System.Windows.Forms.TextBox
        Me.Label_Radius = New System.Windows.Forms.Label
        Me.TextBox_GateArc = New System.Windows.Forms.TextBox
        Me.Label_SealType = New System.Windows.Forms.Label
        Me.Label_GateArc = New System.Windows.Forms.Label
        Me.ComboBox_GateType = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.ButtonRedraw = New System.Windows.Forms.Button
        Me.UnitsLabelQ = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox_Q = New System.Windows.Forms.TextBox
        Me.PictureBox_Check = New System.Windows.Forms.PictureBox
        Me.UnitsLabel4 = New System.Windows.Forms.Label
        Me.UnitsLabel1 = New System.Windows.Forms.Label
        Me.UnitsLabelMaster = New System.Windows.Forms.Label
        Me.Label_w = New System.Windows.Forms.Label
        Me.TextBox_w = New System.Windows.Forms.TextBox
        Me.PictureBox_GateProfile = New System.Windows.Forms.PictureBox
        Me.Button_DeleteGates = New System.Windows.Forms.Button
        Me.Button_AddGate = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.ListBox_Gates = New System.Windows.Forms.ListBox
        Me.TextBox_MiddlePiersWidth = New System.Windows.Forms.TextBox
        Me.Label_MiddlePiersWidth = New System.Windows.Forms.Label
        Me.TextBox_RightPierWidth = New System.Windows.Forms.TextBox
        Me.Label_RightPierWidth = New System.Windows.Forms.Label
        Me.TextBox_LeftPierWidth = New System.Windows.Forms.TextBox
        Me.Label_LeftPierWidth = New System.Windows.Forms.Label
        Me.TextBox_GateWidth = New System.Windows.Forms.TextBox
        Me.Label_GateWidth = New System.Windows.Forms.Label
        Me.TextBox_p1 = New System.Windows.Forms.TextBox
        Me.Label_p1 = New System.Windows.Forms.Label
        Me.UnitsLabel6 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Button_ComputeGate2011 = New System.Windows.Forms.Button
        Me.Button_ComputeFlow2011 = New System.Windows.Forms.Button
        Me.QPanel = New System.Windows.Forms.Panel
        Me.QLabelDuplicate = New System.Windows.Forms.Label
        Me.TextBox_Q_Duplicate = New System.Windows.Forms.TextBox
        Me.UnitsLabelQ2 = New System.Windows.Forms.Label
        Me.GatePanel = New System.Windows.Forms.Panel
        Me.UnitsLabel18 = New System.Windows.Forms.Label
        Me.GateLabelDuplicate = New System.Windows.Forms.Label
        Me.TextBox_w_Duplicate = New System.Windows.Forms.TextBox
        Me.y1y3Warning = New System.Windows.Forms.Label
        Me.Button_ClipGate = New System.Windows.Forms.Button
        Me.Button_ClipQ = New System.Windows.Forms.Button
        Me.Button_PrintGate = New System.Windows.Forms.Button
        Me.Button_PrintQ = New System.Windows.Forms.Button
        Me.UnitsLabel14 = New System.Windows.Forms.Label
        Me.UnitsLabel13 = New System.Windows.Forms.Label
        Me.LabelDrop = New System.Windows.Forms.Label
        Me.TextBox_GateResults = New System.Windows.Forms.TextBox
        Me.Button_ComputeGate = New System.Windows.Forms.Button
        Me.Button_ComputeFlow = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label_y3 = New System.Windows.Forms.Label
        Me.Label_y1 = New System.Windows.Forms.Label
        Me.TextBox_y3 = New System.Windows.Forms.TextBox
        Me.TextBox_y1 = New System.Windows.Forms.TextBox
        Me.TextBox_QResults = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TextBox_ColumnLabels = New System.Windows.Forms.TextBox
        Me.UnitsLabel21 = New System.Windows.Forms.Label
        Me.UnitsLabel20 = New System.Windows.Forms.Label
        Me.ComboBox_yIncrement = New System.Windows.Forms.ComboBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RadioButton_ComputeGate = New System.Windows.Forms.RadioButton
        Me.RadioButton_ComputeFlow = New System.Windows.Forms.RadioButton
        Me.LabelRatingType = New System.Windows.Forms.Label
        Me.LabelFixedVarUnits = New System.Windows.Forms.Label
        Me.TextBox_PageValue = New System.Windows.Forms.TextBox
        Me.ListBox_GatesToRate = New System.Windows.Forms.ListBox
        Me.RadioButtonSelectedGates = New System.Windows.Forms.RadioButton
        Me.RadioButtonAllGates = New System.Windows.Forms.RadioButton
        Me.TextBox_y1Min = New System.Windows.Forms.TextBox
        Me.TextBox_RatingTable = New System.Windows.Forms.TextBox
        Me.Button_ClipRating = New System.Windows.Forms.Button
        Me.ContextCopyMenu = New System.Windows.Forms.ContextMenu
        Me.MenuCopySpaces = New System.Windows.Forms.MenuItem
        Me.MenuCopyTabs = New System.Windows.Forms.MenuItem
        Me.Button_PrintRating = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox_y1Max = New System.Windows.Forms.TextBox
        Me.TextBox_y3Max = New System.Windows.Forms.TextBox
        Me.TextBox_y3Min = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button_ComputeRating = New System.Windows.Forms.Button
        Me.TextBox_RowLabels = New System.Windows.Forms.TextBox
        Me.Panel_Message = New System.Windows.Forms.Panel
        Me.LabelWarningSimilar = New System.Windows.Forms.Label
        Me.ComboBox_Precision = New System.Windows.Forms.ComboBox
        Me.LabelPrecisionUnits = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label31 = New System.Windows.Forms.Label
        Me.VScrollBarFree = New System.Windows.Forms.VScrollBar
        Me.HScrollBarFree = New System.Windows.Forms.HScrollBar
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.ComboBox_FreeRowInc = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.UnitsLabel19 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label_FreeRows2 = New System.Windows.Forms.Label
        Me.Label_FreeRows1 = New System.Windows.Forms.Label
        Me.TextBox_Freey1Min = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.TextBox_Freey1Max = New System.Windows.Forms.TextBox
        Me.TextBox_FreeColumnLabels = New System.Windows.Forms.TextBox
        Me.ListBox_FreeGatesToRate = New System.Windows.Forms.ListBox
        Me.RadioButton_FreeSelectedGates = New System.Windows.Forms.RadioButton
        Me.RadioButton_FreeAllGates = New System.Windows.Forms.RadioButton
        Me.TextBox_FreeRatingTable = New System.Windows.Forms.TextBox
        Me.Button_FreeClipRating = New System.Windows.Forms.Button
        Me.Button_FreePrintRating = New System.Windows.Forms.Button
        Me.FreeProgressBar = New System.Windows.Forms.ProgressBar
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.ComboBox_Freey1Increment = New System.Windows.Forms.ComboBox
        Me.LabelFreeDepthIncUnits = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.TextBox_FreeRowMax = New System.Windows.Forms.TextBox
        Me.TextBox_FreeRowMin = New System.Windows.Forms.TextBox
        Me.Label_FreeRows3 = New System.Windows.Forms.Label
        Me.Button_FreeComputeRating = New System.Windows.Forms.Button
        Me.TextBox_FreeRowLabels = New System.Windows.Forms.TextBox
        Me.ComboBox_FreePrecision = New System.Windows.Forms.ComboBox
        Me.LabelFreePrecisionUnits = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioButton_FreeComputeGate = New System.Windows.Forms.RadioButton
        Me.RadioButton_FreeComputeFlow = New System.Windows.Forms.RadioButton
        Me.Panel_FreeMessage = New System.Windows.Forms.Panel
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label_BatchProgress = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuNew = New System.Windows.Forms.MenuItem
        Me.MenuOpen = New System.Windows.Forms.MenuItem
        Me.MenuClose = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuSave = New System.Windows.Forms.MenuItem
        Me.MenuSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem_BatchExport = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem_ProcessBatch = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuPrintSetup = New System.Windows.Forms.MenuItem
        Me.MenuRecentSeparator = New System.Windows.Forms.MenuItem
        Me.MenuFile1 = New System.Windows.Forms.MenuItem
        Me.MenuFile2 = New System.Windows.Forms.MenuItem
        Me.MenuFile3 = New System.Windows.Forms.MenuItem
        Me.MenuFile4 = New System.Windows.Forms.MenuItem
        Me.MenuFile5 = New System.Windows.Forms.MenuItem
        Me.MenuFile6 = New System.Windows.Forms.MenuItem
        Me.MenuFile7 = New System.Windows.Forms.MenuItem
        Me.MenuFile8 = New System.Windows.Forms.MenuItem
        Me.MenuFile9 = New System.Windows.Forms.MenuItem
        Me.MenuFile10 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Menu_Options_Units = New System.Windows.Forms.MenuItem
        Me.Menu_UnitsConvert = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuUserName = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuExportTabs = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuSaveDefaults = New System.Windows.Forms.MenuItem
        Me.MenuSaveSettingsOnExit = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuAbout = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox_Radial.SuspendLayout()
        CType(Me.PictureBox_Check, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_GateProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.QPanel.SuspendLayout()
        Me.GatePanel.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(7, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(787, 722)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ExtendPiersCheckBox)
        Me.TabPage1.Controls.Add(Me.TextBox_SiphonK)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.CheckBox_DrawTailwater)
        Me.TabPage1.Controls.Add(Me.CheckBox_DrawGates)
        Me.TabPage1.Controls.Add(Me.CheckBox_DrawApproach)
        Me.TabPage1.Controls.Add(Me.UnitsLabel10)
        Me.TabPage1.Controls.Add(Me.UnitsLabelTemperature)
        Me.TabPage1.Controls.Add(Me.UnitsLabel9)
        Me.TabPage1.Controls.Add(Me.UnitsLabel8)
        Me.TabPage1.Controls.Add(Me.Label_Temperature)
        Me.TabPage1.Controls.Add(Me.TextBox_Temperature)
        Me.TabPage1.Controls.Add(Me.TextBox_StructureName)
        Me.TabPage1.Controls.Add(Me.Label_Description)
        Me.TabPage1.Controls.Add(Me.TextBox_L3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox_BedDrop)
        Me.TabPage1.Controls.Add(Me.Label_BedDrop)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.TextBox_Width_Gates_and_Piers)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Button_RedrawStructure)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 27)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(779, 691)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Tag = "0"
        Me.TabPage1.Text = "Check Structure Definition"
        '
        'ExtendPiersCheckBox
        '
        Me.ExtendPiersCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExtendPiersCheckBox.AutoSize = True
        Me.ExtendPiersCheckBox.Location = New System.Drawing.Point(283, 640)
        Me.ExtendPiersCheckBox.Name = "ExtendPiersCheckBox"
        Me.ExtendPiersCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtendPiersCheckBox.Size = New System.Drawing.Size(213, 17)
        Me.ExtendPiersCheckBox.TabIndex = 48
        Me.ExtendPiersCheckBox.Text = "Piers Extend Through Tailwater Section"
        Me.ExtendPiersCheckBox.UseVisualStyleBackColor = True
        '
        'TextBox_SiphonK
        '
        Me.TextBox_SiphonK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_SiphonK.Location = New System.Drawing.Point(656, 664)
        Me.TextBox_SiphonK.Name = "TextBox_SiphonK"
        Me.TextBox_SiphonK.Size = New System.Drawing.Size(88, 20)
        Me.TextBox_SiphonK.TabIndex = 47
        Me.TextBox_SiphonK.Text = "TextBox_SiphonK"
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.Location = New System.Drawing.Point(322, 664)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(334, 19)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "Loss coefficient for downstream siphon (zero if no siphon)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(16, 184)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 19)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "Show:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox_DrawTailwater
        '
        Me.CheckBox_DrawTailwater.Checked = True
        Me.CheckBox_DrawTailwater.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_DrawTailwater.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CheckBox_DrawTailwater.Location = New System.Drawing.Point(360, 184)
        Me.CheckBox_DrawTailwater.Name = "CheckBox_DrawTailwater"
        Me.CheckBox_DrawTailwater.Size = New System.Drawing.Size(146, 20)
        Me.CheckBox_DrawTailwater.TabIndex = 44
        Me.CheckBox_DrawTailwater.Text = "Tailwater Channel"
        '
        'CheckBox_DrawGates
        '
        Me.CheckBox_DrawGates.Checked = True
        Me.CheckBox_DrawGates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_DrawGates.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox_DrawGates.Location = New System.Drawing.Point(256, 184)
        Me.CheckBox_DrawGates.Name = "CheckBox_DrawGates"
        Me.CheckBox_DrawGates.Size = New System.Drawing.Size(104, 20)
        Me.CheckBox_DrawGates.TabIndex = 43
        Me.CheckBox_DrawGates.Text = "Gates"
        '
        'CheckBox_DrawApproach
        '
        Me.CheckBox_DrawApproach.Checked = True
        Me.CheckBox_DrawApproach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_DrawApproach.ForeColor = System.Drawing.Color.Green
        Me.CheckBox_DrawApproach.Location = New System.Drawing.Point(96, 184)
        Me.CheckBox_DrawApproach.Name = "CheckBox_DrawApproach"
        Me.CheckBox_DrawApproach.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox_DrawApproach.TabIndex = 42
        Me.CheckBox_DrawApproach.Text = "Approach Channel"
        '
        'UnitsLabel10
        '
        Me.UnitsLabel10.Location = New System.Drawing.Point(353, 29)
        Me.UnitsLabel10.Name = "UnitsLabel10"
        Me.UnitsLabel10.Size = New System.Drawing.Size(27, 20)
        Me.UnitsLabel10.TabIndex = 41
        Me.UnitsLabel10.Text = "m"
        Me.UnitsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabelTemperature
        '
        Me.UnitsLabelTemperature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitsLabelTemperature.Location = New System.Drawing.Point(749, 640)
        Me.UnitsLabelTemperature.Name = "UnitsLabelTemperature"
        Me.UnitsLabelTemperature.Size = New System.Drawing.Size(20, 19)
        Me.UnitsLabelTemperature.TabIndex = 39
        Me.UnitsLabelTemperature.Text = "°F"
        Me.UnitsLabelTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel9
        '
        Me.UnitsLabel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnitsLabel9.Location = New System.Drawing.Point(210, 640)
        Me.UnitsLabel9.Name = "UnitsLabel9"
        Me.UnitsLabel9.Size = New System.Drawing.Size(26, 19)
        Me.UnitsLabel9.TabIndex = 38
        Me.UnitsLabel9.Text = "ft"
        Me.UnitsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel8
        '
        Me.UnitsLabel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnitsLabel8.Location = New System.Drawing.Point(210, 664)
        Me.UnitsLabel8.Name = "UnitsLabel8"
        Me.UnitsLabel8.Size = New System.Drawing.Size(24, 19)
        Me.UnitsLabel8.TabIndex = 37
        Me.UnitsLabel8.Text = "ft"
        Me.UnitsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Temperature
        '
        Me.Label_Temperature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Temperature.Location = New System.Drawing.Point(496, 640)
        Me.Label_Temperature.Name = "Label_Temperature"
        Me.Label_Temperature.Size = New System.Drawing.Size(160, 19)
        Me.Label_Temperature.TabIndex = 13
        Me.Label_Temperature.Text = "Water temperature"
        Me.Label_Temperature.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox_Temperature
        '
        Me.TextBox_Temperature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Temperature.Location = New System.Drawing.Point(656, 640)
        Me.TextBox_Temperature.Name = "TextBox_Temperature"
        Me.TextBox_Temperature.Size = New System.Drawing.Size(88, 20)
        Me.TextBox_Temperature.TabIndex = 12
        Me.TextBox_Temperature.Text = "TextBox_Temperature"
        '
        'TextBox_StructureName
        '
        Me.TextBox_StructureName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_StructureName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_StructureName.Location = New System.Drawing.Point(133, 7)
        Me.TextBox_StructureName.Name = "TextBox_StructureName"
        Me.TextBox_StructureName.Size = New System.Drawing.Size(627, 20)
        Me.TextBox_StructureName.TabIndex = 11
        Me.TextBox_StructureName.Text = "TextBox_StructureName"
        '
        'Label_Description
        '
        Me.Label_Description.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Description.Location = New System.Drawing.Point(13, 7)
        Me.Label_Description.Name = "Label_Description"
        Me.Label_Description.Size = New System.Drawing.Size(120, 19)
        Me.Label_Description.TabIndex = 10
        Me.Label_Description.Text = "Check structure name"
        Me.Label_Description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_L3
        '
        Me.TextBox_L3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_L3.Location = New System.Drawing.Point(144, 640)
        Me.TextBox_L3.Name = "TextBox_L3"
        Me.TextBox_L3.Size = New System.Drawing.Size(64, 20)
        Me.TextBox_L3.TabIndex = 9
        Me.TextBox_L3.Text = "TextBox_L3"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(16, 640)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Tailwater channel length"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_BedDrop
        '
        Me.TextBox_BedDrop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_BedDrop.Location = New System.Drawing.Point(144, 664)
        Me.TextBox_BedDrop.Name = "TextBox_BedDrop"
        Me.TextBox_BedDrop.Size = New System.Drawing.Size(64, 20)
        Me.TextBox_BedDrop.TabIndex = 7
        Me.TextBox_BedDrop.Text = "TextBox_BedDrop"
        '
        'Label_BedDrop
        '
        Me.Label_BedDrop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_BedDrop.BackColor = System.Drawing.SystemColors.Control
        Me.Label_BedDrop.Location = New System.Drawing.Point(16, 664)
        Me.Label_BedDrop.Name = "Label_BedDrop"
        Me.Label_BedDrop.Size = New System.Drawing.Size(88, 19)
        Me.Label_BedDrop.TabIndex = 6
        Me.Label_BedDrop.Text = "Bed drop, Z1-Z3"
        Me.Label_BedDrop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label1.Location = New System.Drawing.Point(392, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "(computed from data on Gates tab)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.UnitsLabel16)
        Me.GroupBox2.Controls.Add(Me.TextBox_DownDepth)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.CheckBox_MatchWidth_Tailwater)
        Me.GroupBox2.Controls.Add(Me.RadioButton_RectangularTailwater)
        Me.GroupBox2.Controls.Add(Me.RadioButton_TrapezoidalTailwater)
        Me.GroupBox2.Controls.Add(Me.Label_hvTailwater)
        Me.GroupBox2.Controls.Add(Me.UnitsLabel12)
        Me.GroupBox2.Controls.Add(Me.TextBox_b3)
        Me.GroupBox2.Controls.Add(Me.TextBox_Z3)
        Me.GroupBox2.Controls.Add(Me.Label_SideSlopeTailwater)
        Me.GroupBox2.Controls.Add(Me.Label_BaseWidthTailwater)
        Me.GroupBox2.Location = New System.Drawing.Point(464, 56)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 120)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tailwater Channel"
        '
        'UnitsLabel16
        '
        Me.UnitsLabel16.Location = New System.Drawing.Point(247, 64)
        Me.UnitsLabel16.Name = "UnitsLabel16"
        Me.UnitsLabel16.Size = New System.Drawing.Size(46, 19)
        Me.UnitsLabel16.TabIndex = 52
        Me.UnitsLabel16.Text = "m"
        Me.UnitsLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_DownDepth
        '
        Me.TextBox_DownDepth.Location = New System.Drawing.Point(179, 64)
        Me.TextBox_DownDepth.Name = "TextBox_DownDepth"
        Me.TextBox_DownDepth.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_DownDepth.TabIndex = 51
        Me.TextBox_DownDepth.Text = "TextBox_DownDepth"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(7, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(160, 24)
        Me.Label24.TabIndex = 50
        Me.Label24.Text = "Maximum depth"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox_MatchWidth_Tailwater
        '
        Me.CheckBox_MatchWidth_Tailwater.Checked = True
        Me.CheckBox_MatchWidth_Tailwater.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MatchWidth_Tailwater.Location = New System.Drawing.Point(7, 96)
        Me.CheckBox_MatchWidth_Tailwater.Name = "CheckBox_MatchWidth_Tailwater"
        Me.CheckBox_MatchWidth_Tailwater.Size = New System.Drawing.Size(289, 19)
        Me.CheckBox_MatchWidth_Tailwater.TabIndex = 48
        Me.CheckBox_MatchWidth_Tailwater.Text = "Tailwater channel width = check structure width"
        '
        'RadioButton_RectangularTailwater
        '
        Me.RadioButton_RectangularTailwater.Location = New System.Drawing.Point(7, 38)
        Me.RadioButton_RectangularTailwater.Name = "RadioButton_RectangularTailwater"
        Me.RadioButton_RectangularTailwater.Size = New System.Drawing.Size(86, 21)
        Me.RadioButton_RectangularTailwater.TabIndex = 47
        Me.RadioButton_RectangularTailwater.Text = "Rectangular"
        '
        'RadioButton_TrapezoidalTailwater
        '
        Me.RadioButton_TrapezoidalTailwater.Checked = True
        Me.RadioButton_TrapezoidalTailwater.Location = New System.Drawing.Point(7, 17)
        Me.RadioButton_TrapezoidalTailwater.Name = "RadioButton_TrapezoidalTailwater"
        Me.RadioButton_TrapezoidalTailwater.Size = New System.Drawing.Size(86, 21)
        Me.RadioButton_TrapezoidalTailwater.TabIndex = 46
        Me.RadioButton_TrapezoidalTailwater.TabStop = True
        Me.RadioButton_TrapezoidalTailwater.Text = "Trapezoidal"
        '
        'Label_hvTailwater
        '
        Me.Label_hvTailwater.Location = New System.Drawing.Point(247, 40)
        Me.Label_hvTailwater.Name = "Label_hvTailwater"
        Me.Label_hvTailwater.Size = New System.Drawing.Size(46, 19)
        Me.Label_hvTailwater.TabIndex = 44
        Me.Label_hvTailwater.Text = ":1 (h:v)"
        Me.Label_hvTailwater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel12
        '
        Me.UnitsLabel12.Location = New System.Drawing.Point(247, 19)
        Me.UnitsLabel12.Name = "UnitsLabel12"
        Me.UnitsLabel12.Size = New System.Drawing.Size(26, 19)
        Me.UnitsLabel12.TabIndex = 42
        Me.UnitsLabel12.Text = "m"
        Me.UnitsLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_b3
        '
        Me.TextBox_b3.Location = New System.Drawing.Point(180, 19)
        Me.TextBox_b3.Name = "TextBox_b3"
        Me.TextBox_b3.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_b3.TabIndex = 7
        Me.TextBox_b3.Text = "TextBox_b3"
        '
        'TextBox_Z3
        '
        Me.TextBox_Z3.Location = New System.Drawing.Point(180, 40)
        Me.TextBox_Z3.Name = "TextBox_Z3"
        Me.TextBox_Z3.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_Z3.TabIndex = 6
        Me.TextBox_Z3.Text = "TextBox_Z3"
        '
        'Label_SideSlopeTailwater
        '
        Me.Label_SideSlopeTailwater.Location = New System.Drawing.Point(100, 40)
        Me.Label_SideSlopeTailwater.Name = "Label_SideSlopeTailwater"
        Me.Label_SideSlopeTailwater.Size = New System.Drawing.Size(73, 19)
        Me.Label_SideSlopeTailwater.TabIndex = 5
        Me.Label_SideSlopeTailwater.Text = "Side slope, Z"
        Me.Label_SideSlopeTailwater.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_BaseWidthTailwater
        '
        Me.Label_BaseWidthTailwater.Location = New System.Drawing.Point(100, 19)
        Me.Label_BaseWidthTailwater.Name = "Label_BaseWidthTailwater"
        Me.Label_BaseWidthTailwater.Size = New System.Drawing.Size(73, 19)
        Me.Label_BaseWidthTailwater.TabIndex = 2
        Me.Label_BaseWidthTailwater.Text = "Base width"
        Me.Label_BaseWidthTailwater.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox_Width_Gates_and_Piers
        '
        Me.TextBox_Width_Gates_and_Piers.Cursor = System.Windows.Forms.Cursors.No
        Me.TextBox_Width_Gates_and_Piers.Location = New System.Drawing.Point(233, 29)
        Me.TextBox_Width_Gates_and_Piers.Name = "TextBox_Width_Gates_and_Piers"
        Me.TextBox_Width_Gates_and_Piers.Size = New System.Drawing.Size(120, 20)
        Me.TextBox_Width_Gates_and_Piers.TabIndex = 3
        Me.TextBox_Width_Gates_and_Piers.TabStop = False
        Me.TextBox_Width_Gates_and_Piers.Text = "TextBox_Width_Gates_and_Piers"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UnitsLabel15)
        Me.GroupBox1.Controls.Add(Me.TextBox_UpDepth)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.CheckBox_MatchWidth_Approach)
        Me.GroupBox1.Controls.Add(Me.RadioButton_RectangularApproach)
        Me.GroupBox1.Controls.Add(Me.RadioButton_TrapezoidalApproach)
        Me.GroupBox1.Controls.Add(Me.Label_hvApproach)
        Me.GroupBox1.Controls.Add(Me.UnitsLabel11)
        Me.GroupBox1.Controls.Add(Me.TextBox_b1)
        Me.GroupBox1.Controls.Add(Me.TextBox_Z1)
        Me.GroupBox1.Controls.Add(Me.Label_SideSlopeApproach)
        Me.GroupBox1.Controls.Add(Me.Label_BaseWidthApproach)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(307, 121)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Approach Channel"
        '
        'UnitsLabel15
        '
        Me.UnitsLabel15.Location = New System.Drawing.Point(248, 64)
        Me.UnitsLabel15.Name = "UnitsLabel15"
        Me.UnitsLabel15.Size = New System.Drawing.Size(46, 19)
        Me.UnitsLabel15.TabIndex = 49
        Me.UnitsLabel15.Text = "m"
        Me.UnitsLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_UpDepth
        '
        Me.TextBox_UpDepth.Location = New System.Drawing.Point(180, 64)
        Me.TextBox_UpDepth.Name = "TextBox_UpDepth"
        Me.TextBox_UpDepth.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_UpDepth.TabIndex = 48
        Me.TextBox_UpDepth.Text = "TextBox_UpDepth"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(160, 24)
        Me.Label21.TabIndex = 47
        Me.Label21.Text = "Maximum depth"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox_MatchWidth_Approach
        '
        Me.CheckBox_MatchWidth_Approach.Checked = True
        Me.CheckBox_MatchWidth_Approach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MatchWidth_Approach.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_MatchWidth_Approach.Location = New System.Drawing.Point(7, 96)
        Me.CheckBox_MatchWidth_Approach.Name = "CheckBox_MatchWidth_Approach"
        Me.CheckBox_MatchWidth_Approach.Size = New System.Drawing.Size(281, 19)
        Me.CheckBox_MatchWidth_Approach.TabIndex = 46
        Me.CheckBox_MatchWidth_Approach.Text = "Approach channel width = check structure width"
        '
        'RadioButton_RectangularApproach
        '
        Me.RadioButton_RectangularApproach.Location = New System.Drawing.Point(7, 38)
        Me.RadioButton_RectangularApproach.Name = "RadioButton_RectangularApproach"
        Me.RadioButton_RectangularApproach.Size = New System.Drawing.Size(86, 21)
        Me.RadioButton_RectangularApproach.TabIndex = 45
        Me.RadioButton_RectangularApproach.Text = "Rectangular"
        '
        'RadioButton_TrapezoidalApproach
        '
        Me.RadioButton_TrapezoidalApproach.Checked = True
        Me.RadioButton_TrapezoidalApproach.Location = New System.Drawing.Point(7, 17)
        Me.RadioButton_TrapezoidalApproach.Name = "RadioButton_TrapezoidalApproach"
        Me.RadioButton_TrapezoidalApproach.Size = New System.Drawing.Size(86, 21)
        Me.RadioButton_TrapezoidalApproach.TabIndex = 44
        Me.RadioButton_TrapezoidalApproach.TabStop = True
        Me.RadioButton_TrapezoidalApproach.Text = "Trapezoidal"
        '
        'Label_hvApproach
        '
        Me.Label_hvApproach.Location = New System.Drawing.Point(247, 40)
        Me.Label_hvApproach.Name = "Label_hvApproach"
        Me.Label_hvApproach.Size = New System.Drawing.Size(46, 19)
        Me.Label_hvApproach.TabIndex = 43
        Me.Label_hvApproach.Text = ":1 (h:v)"
        Me.Label_hvApproach.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel11
        '
        Me.UnitsLabel11.Location = New System.Drawing.Point(247, 19)
        Me.UnitsLabel11.Name = "UnitsLabel11"
        Me.UnitsLabel11.Size = New System.Drawing.Size(26, 19)
        Me.UnitsLabel11.TabIndex = 42
        Me.UnitsLabel11.Text = "m"
        Me.UnitsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_b1
        '
        Me.TextBox_b1.Location = New System.Drawing.Point(180, 19)
        Me.TextBox_b1.Name = "TextBox_b1"
        Me.TextBox_b1.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_b1.TabIndex = 7
        Me.TextBox_b1.Text = "TextBox_b1"
        '
        'TextBox_Z1
        '
        Me.TextBox_Z1.Location = New System.Drawing.Point(180, 40)
        Me.TextBox_Z1.Name = "TextBox_Z1"
        Me.TextBox_Z1.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_Z1.TabIndex = 6
        Me.TextBox_Z1.Text = "TextBox_Z1"
        '
        'Label_SideSlopeApproach
        '
        Me.Label_SideSlopeApproach.Location = New System.Drawing.Point(100, 40)
        Me.Label_SideSlopeApproach.Name = "Label_SideSlopeApproach"
        Me.Label_SideSlopeApproach.Size = New System.Drawing.Size(73, 19)
        Me.Label_SideSlopeApproach.TabIndex = 5
        Me.Label_SideSlopeApproach.Text = "Side slope, Z"
        Me.Label_SideSlopeApproach.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_BaseWidthApproach
        '
        Me.Label_BaseWidthApproach.Location = New System.Drawing.Point(100, 19)
        Me.Label_BaseWidthApproach.Name = "Label_BaseWidthApproach"
        Me.Label_BaseWidthApproach.Size = New System.Drawing.Size(73, 19)
        Me.Label_BaseWidthApproach.TabIndex = 2
        Me.Label_BaseWidthApproach.Text = "Base width"
        Me.Label_BaseWidthApproach.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(220, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Check structure width (all gates + all piers)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_RedrawStructure
        '
        Me.Button_RedrawStructure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_RedrawStructure.Location = New System.Drawing.Point(705, 216)
        Me.Button_RedrawStructure.Name = "Button_RedrawStructure"
        Me.Button_RedrawStructure.Size = New System.Drawing.Size(56, 22)
        Me.Button_RedrawStructure.TabIndex = 2
        Me.Button_RedrawStructure.Text = "Redraw"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.Location = New System.Drawing.Point(13, 208)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(752, 424)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TextBox_Kentrance)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.GroupBox_Radial)
        Me.TabPage2.Controls.Add(Me.ComboBox_GateType)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.ButtonRedraw)
        Me.TabPage2.Controls.Add(Me.UnitsLabelQ)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.TextBox_Q)
        Me.TabPage2.Controls.Add(Me.PictureBox_Check)
        Me.TabPage2.Controls.Add(Me.UnitsLabel4)
        Me.TabPage2.Controls.Add(Me.UnitsLabel1)
        Me.TabPage2.Controls.Add(Me.UnitsLabelMaster)
        Me.TabPage2.Controls.Add(Me.Label_w)
        Me.TabPage2.Controls.Add(Me.TextBox_w)
        Me.TabPage2.Controls.Add(Me.PictureBox_GateProfile)
        Me.TabPage2.Controls.Add(Me.Button_DeleteGates)
        Me.TabPage2.Controls.Add(Me.Button_AddGate)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.ListBox_Gates)
        Me.TabPage2.Controls.Add(Me.TextBox_MiddlePiersWidth)
        Me.TabPage2.Controls.Add(Me.Label_MiddlePiersWidth)
        Me.TabPage2.Controls.Add(Me.TextBox_RightPierWidth)
        Me.TabPage2.Controls.Add(Me.Label_RightPierWidth)
        Me.TabPage2.Controls.Add(Me.TextBox_LeftPierWidth)
        Me.TabPage2.Controls.Add(Me.Label_LeftPierWidth)
        Me.TabPage2.Controls.Add(Me.TextBox_GateWidth)
        Me.TabPage2.Controls.Add(Me.Label_GateWidth)
        Me.TabPage2.Controls.Add(Me.TextBox_p1)
        Me.TabPage2.Controls.Add(Me.Label_p1)
        Me.TabPage2.Controls.Add(Me.UnitsLabel6)
        Me.TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 27)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(779, 691)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Tag = "1"
        Me.TabPage2.Text = "Gate Details"
        '
        'TextBox_Kentrance
        '
        Me.TextBox_Kentrance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Kentrance.Location = New System.Drawing.Point(648, 32)
        Me.TextBox_Kentrance.Name = "TextBox_Kentrance"
        Me.TextBox_Kentrance.Size = New System.Drawing.Size(80, 20)
        Me.TextBox_Kentrance.TabIndex = 57
        Me.TextBox_Kentrance.Text = "TextBox_Kentrance"
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.Location = New System.Drawing.Point(480, 32)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(160, 20)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "Entrance-loss coefficient"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox_Radial
        '
        Me.GroupBox_Radial.Controls.Add(Me.TextBox_GateHeight)
        Me.GroupBox_Radial.Controls.Add(Me.UnitsLabel17)
        Me.GroupBox_Radial.Controls.Add(Me.Label14)
        Me.GroupBox_Radial.Controls.Add(Me.Labeldegrees)
        Me.GroupBox_Radial.Controls.Add(Me.ButtonComputeArc)
        Me.GroupBox_Radial.Controls.Add(Me.UnitsLabel3)
        Me.GroupBox_Radial.Controls.Add(Me.UnitsLabel2)
        Me.GroupBox_Radial.Controls.Add(Me.WarningLabel)
        Me.GroupBox_Radial.Controls.Add(Me.ComboBox_GateSeal)
        Me.GroupBox_Radial.Controls.Add(Me.TextBox_TrunnionHeight)
        Me.GroupBox_Radial.Controls.Add(Me.Label_TrunnionHeight)
        Me.GroupBox_Radial.Controls.Add(Me.TextBox_Radius)
        Me.GroupBox_Radial.Controls.Add(Me.Label_Radius)
        Me.GroupBox_Radial.Controls.Add(Me.TextBox_GateArc)
        Me.GroupBox_Radial.Controls.Add(Me.Label_SealType)
        Me.GroupBox_Radial.Controls.Add(Me.Label_GateArc)
        Me.GroupBox_Radial.Location = New System.Drawing.Point(128, 112)
        Me.GroupBox_Radial.Name = "GroupBox_Radial"
        Me.GroupBox_Radial.Size = New System.Drawing.Size(320, 168)
        Me.GroupBox_Radial.TabIndex = 53
        Me.GroupBox_Radial.TabStop = False
        Me.GroupBox_Radial.Text = "Radial Gate Properties"
        '
        'TextBox_GateHeight
        '
        Me.TextBox_GateHeight.Enabled = False
        Me.TextBox_GateHeight.Location = New System.Drawing.Point(159, 88)
        Me.TextBox_GateHeight.Name = "TextBox_GateHeight"
        Me.TextBox_GateHeight.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_GateHeight.TabIndex = 58
        Me.TextBox_GateHeight.Text = "TextBox_GateHeight"
        '
        'UnitsLabel17
        '
        Me.UnitsLabel17.Location = New System.Drawing.Point(252, 88)
        Me.UnitsLabel17.Name = "UnitsLabel17"
        Me.UnitsLabel17.Size = New System.Drawing.Size(27, 19)
        Me.UnitsLabel17.TabIndex = 57
        Me.UnitsLabel17.Text = "ft"
        Me.UnitsLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(136, 19)
        Me.Label14.TabIndex = 56
        Me.Label14.Text = "Gate height"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labeldegrees
        '
        Me.Labeldegrees.Location = New System.Drawing.Point(252, 64)
        Me.Labeldegrees.Name = "Labeldegrees"
        Me.Labeldegrees.Size = New System.Drawing.Size(27, 19)
        Me.Labeldegrees.TabIndex = 55
        Me.Labeldegrees.Text = "deg."
        Me.Labeldegrees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonComputeArc
        '
        Me.ButtonComputeArc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonComputeArc.Location = New System.Drawing.Point(84, 64)
        Me.ButtonComputeArc.Name = "ButtonComputeArc"
        Me.ButtonComputeArc.Size = New System.Drawing.Size(56, 20)
        Me.ButtonComputeArc.TabIndex = 54
        Me.ButtonComputeArc.Text = "Compute"
        '
        'UnitsLabel3
        '
        Me.UnitsLabel3.Location = New System.Drawing.Point(252, 40)
        Me.UnitsLabel3.Name = "UnitsLabel3"
        Me.UnitsLabel3.Size = New System.Drawing.Size(27, 19)
        Me.UnitsLabel3.TabIndex = 53
        Me.UnitsLabel3.Text = "ft"
        Me.UnitsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel2
        '
        Me.UnitsLabel2.Location = New System.Drawing.Point(252, 16)
        Me.UnitsLabel2.Name = "UnitsLabel2"
        Me.UnitsLabel2.Size = New System.Drawing.Size(27, 19)
        Me.UnitsLabel2.TabIndex = 52
        Me.UnitsLabel2.Text = "ft"
        Me.UnitsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WarningLabel
        '
        Me.WarningLabel.ForeColor = System.Drawing.Color.Red
        Me.WarningLabel.Location = New System.Drawing.Point(12, 144)
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.Size = New System.Drawing.Size(300, 14)
        Me.WarningLabel.TabIndex = 51
        Me.WarningLabel.Text = "Gate radius must be greater than trunnion pin height!"
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WarningLabel.Visible = False
        '
        'ComboBox_GateSeal
        '
        Me.ComboBox_GateSeal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_GateSeal.ItemHeight = 13
        Me.ComboBox_GateSeal.Items.AddRange(New Object() {"Sharp-edged", "Hard rubber bar", "Music note", "varies"})
        Me.ComboBox_GateSeal.Location = New System.Drawing.Point(116, 120)
        Me.ComboBox_GateSeal.Name = "ComboBox_GateSeal"
        Me.ComboBox_GateSeal.Size = New System.Drawing.Size(136, 21)
        Me.ComboBox_GateSeal.TabIndex = 50
        '
        'TextBox_TrunnionHeight
        '
        Me.TextBox_TrunnionHeight.Location = New System.Drawing.Point(159, 40)
        Me.TextBox_TrunnionHeight.Name = "TextBox_TrunnionHeight"
        Me.TextBox_TrunnionHeight.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_TrunnionHeight.TabIndex = 49
        Me.TextBox_TrunnionHeight.Text = "TextBox_TrunnionHeight"
        '
        'Label_TrunnionHeight
        '
        Me.Label_TrunnionHeight.Location = New System.Drawing.Point(12, 40)
        Me.Label_TrunnionHeight.Name = "Label_TrunnionHeight"
        Me.Label_TrunnionHeight.Size = New System.Drawing.Size(140, 19)
        Me.Label_TrunnionHeight.TabIndex = 48
        Me.Label_TrunnionHeight.Text = "Trunnion pin height"
        Me.Label_TrunnionHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Radius
        '
        Me.TextBox_Radius.Location = New System.Drawing.Point(159, 16)
        Me.TextBox_Radius.Name = "TextBox_Radius"
        Me.TextBox_Radius.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_Radius.TabIndex = 47
        Me.TextBox_Radius.Text = "TextBox_Radius"
        '
        'Label_Radius
        '
        Me.Label_Radius.Location = New System.Drawing.Point(12, 16)
        Me.Label_Radius.Name = "Label_Radius"
        Me.Label_Radius.Size = New System.Drawing.Size(140, 19)
        Me.Label_Radius.TabIndex = 46
        Me.Label_Radius.Text = "Gate radius, R"
        Me.Label_Radius.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_GateArc
        '
        Me.TextBox_GateArc.Location = New System.Drawing.Point(159, 64)
        Me.TextBox_GateArc.Name = "TextBox_GateArc"
        Me.TextBox_GateArc.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_GateArc.TabIndex = 45
        Me.TextBox_GateArc.Text = "TextBox_GateArc"
        '
        'Label_SealType
        '
        Me.Label_SealType.Location = New System.Drawing.Point(12, 120)
        Me.Label_SealType.Name = "Label_SealType"
        Me.Label_SealType.Size = New System.Drawing.Size(96, 19)
        Me.Label_SealType.TabIndex = 44
        Me.Label_SealType.Text = "Gate-lip seal"
        Me.Label_SealType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_GateArc
        '
        Me.Label_GateArc.Location = New System.Drawing.Point(12, 64)
        Me.Label_GateArc.Name = "Label_GateArc"
        Me.Label_GateArc.Size = New System.Drawing.Size(71, 19)
        Me.Label_GateArc.TabIndex = 43
        Me.Label_GateArc.Text = "Gate leaf arc"
        Me.Label_GateArc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox_GateType
        '
        Me.ComboBox_GateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_GateType.Items.AddRange(New Object() {"Radial gate", "Vertical slide gate", "Overflow weir", "varies"})
        Me.ComboBox_GateType.Location = New System.Drawing.Point(240, 8)
        Me.ComboBox_GateType.Name = "ComboBox_GateType"
        Me.ComboBox_GateType.Size = New System.Drawing.Size(136, 21)
        Me.ComboBox_GateType.TabIndex = 52
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(136, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(104, 19)
        Me.Label25.TabIndex = 51
        Me.Label25.Text = "Gate type"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonRedraw
        '
        Me.ButtonRedraw.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRedraw.Location = New System.Drawing.Point(712, 256)
        Me.ButtonRedraw.Name = "ButtonRedraw"
        Me.ButtonRedraw.Size = New System.Drawing.Size(56, 24)
        Me.ButtonRedraw.TabIndex = 43
        Me.ButtonRedraw.Text = "Redraw"
        '
        'UnitsLabelQ
        '
        Me.UnitsLabelQ.BackColor = System.Drawing.SystemColors.Control
        Me.UnitsLabelQ.Location = New System.Drawing.Point(376, 32)
        Me.UnitsLabelQ.Name = "UnitsLabelQ"
        Me.UnitsLabelQ.Size = New System.Drawing.Size(88, 19)
        Me.UnitsLabelQ.TabIndex = 40
        Me.UnitsLabelQ.Text = "cfs"
        Me.UnitsLabelQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(136, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 19)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Discharge setting, Q"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Q
        '
        Me.TextBox_Q.Location = New System.Drawing.Point(280, 32)
        Me.TextBox_Q.Name = "TextBox_Q"
        Me.TextBox_Q.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_Q.TabIndex = 38
        Me.TextBox_Q.Text = "TextBox_Q"
        '
        'PictureBox_Check
        '
        Me.PictureBox_Check.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Check.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox_Check.Location = New System.Drawing.Point(520, 288)
        Me.PictureBox_Check.Name = "PictureBox_Check"
        Me.PictureBox_Check.Size = New System.Drawing.Size(248, 400)
        Me.PictureBox_Check.TabIndex = 37
        Me.PictureBox_Check.TabStop = False
        '
        'UnitsLabel4
        '
        Me.UnitsLabel4.Location = New System.Drawing.Point(376, 80)
        Me.UnitsLabel4.Name = "UnitsLabel4"
        Me.UnitsLabel4.Size = New System.Drawing.Size(27, 19)
        Me.UnitsLabel4.TabIndex = 33
        Me.UnitsLabel4.Text = "ft"
        Me.UnitsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel1
        '
        Me.UnitsLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitsLabel1.Location = New System.Drawing.Point(736, 8)
        Me.UnitsLabel1.Name = "UnitsLabel1"
        Me.UnitsLabel1.Size = New System.Drawing.Size(27, 20)
        Me.UnitsLabel1.TabIndex = 30
        Me.UnitsLabel1.Text = "ft"
        Me.UnitsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabelMaster
        '
        Me.UnitsLabelMaster.Location = New System.Drawing.Point(376, 56)
        Me.UnitsLabelMaster.Name = "UnitsLabelMaster"
        Me.UnitsLabelMaster.Size = New System.Drawing.Size(27, 20)
        Me.UnitsLabelMaster.TabIndex = 29
        Me.UnitsLabelMaster.Text = "ft"
        Me.UnitsLabelMaster.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_w
        '
        Me.Label_w.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_w.Location = New System.Drawing.Point(136, 56)
        Me.Label_w.Name = "Label_w"
        Me.Label_w.Size = New System.Drawing.Size(140, 20)
        Me.Label_w.TabIndex = 28
        Me.Label_w.Text = "Gate opening, w"
        Me.Label_w.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_w
        '
        Me.TextBox_w.Location = New System.Drawing.Point(280, 56)
        Me.TextBox_w.Name = "TextBox_w"
        Me.TextBox_w.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_w.TabIndex = 27
        Me.TextBox_w.Text = "TextBox_w"
        '
        'PictureBox_GateProfile
        '
        Me.PictureBox_GateProfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_GateProfile.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox_GateProfile.Location = New System.Drawing.Point(128, 288)
        Me.PictureBox_GateProfile.Name = "PictureBox_GateProfile"
        Me.PictureBox_GateProfile.Size = New System.Drawing.Size(384, 400)
        Me.PictureBox_GateProfile.TabIndex = 24
        Me.PictureBox_GateProfile.TabStop = False
        '
        'Button_DeleteGates
        '
        Me.Button_DeleteGates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_DeleteGates.Location = New System.Drawing.Point(7, 653)
        Me.Button_DeleteGates.Name = "Button_DeleteGates"
        Me.Button_DeleteGates.Size = New System.Drawing.Size(113, 28)
        Me.Button_DeleteGates.TabIndex = 22
        Me.Button_DeleteGates.Text = "Delete Gate"
        '
        'Button_AddGate
        '
        Me.Button_AddGate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_AddGate.Location = New System.Drawing.Point(8, 613)
        Me.Button_AddGate.Name = "Button_AddGate"
        Me.Button_AddGate.Size = New System.Drawing.Size(112, 28)
        Me.Button_AddGate.TabIndex = 21
        Me.Button_AddGate.Text = "Add Gate"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(105, 21)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Apply to gates..."
        '
        'ListBox_Gates
        '
        Me.ListBox_Gates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox_Gates.Location = New System.Drawing.Point(7, 28)
        Me.ListBox_Gates.Name = "ListBox_Gates"
        Me.ListBox_Gates.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_Gates.Size = New System.Drawing.Size(113, 563)
        Me.ListBox_Gates.TabIndex = 19
        '
        'TextBox_MiddlePiersWidth
        '
        Me.TextBox_MiddlePiersWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_MiddlePiersWidth.Location = New System.Drawing.Point(584, 104)
        Me.TextBox_MiddlePiersWidth.Name = "TextBox_MiddlePiersWidth"
        Me.TextBox_MiddlePiersWidth.Size = New System.Drawing.Size(80, 20)
        Me.TextBox_MiddlePiersWidth.TabIndex = 18
        Me.TextBox_MiddlePiersWidth.Text = "TextBox_MiddlePiersWidth"
        Me.TextBox_MiddlePiersWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_MiddlePiersWidth
        '
        Me.Label_MiddlePiersWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_MiddlePiersWidth.Location = New System.Drawing.Point(576, 80)
        Me.Label_MiddlePiersWidth.Name = "Label_MiddlePiersWidth"
        Me.Label_MiddlePiersWidth.Size = New System.Drawing.Size(96, 19)
        Me.Label_MiddlePiersWidth.TabIndex = 17
        Me.Label_MiddlePiersWidth.Text = "Middle"
        Me.Label_MiddlePiersWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_RightPierWidth
        '
        Me.TextBox_RightPierWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_RightPierWidth.Location = New System.Drawing.Point(688, 104)
        Me.TextBox_RightPierWidth.Name = "TextBox_RightPierWidth"
        Me.TextBox_RightPierWidth.Size = New System.Drawing.Size(80, 20)
        Me.TextBox_RightPierWidth.TabIndex = 15
        Me.TextBox_RightPierWidth.Text = "TextBox_RightPierWidth"
        Me.TextBox_RightPierWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_RightPierWidth
        '
        Me.Label_RightPierWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_RightPierWidth.Location = New System.Drawing.Point(688, 80)
        Me.Label_RightPierWidth.Name = "Label_RightPierWidth"
        Me.Label_RightPierWidth.Size = New System.Drawing.Size(80, 19)
        Me.Label_RightPierWidth.TabIndex = 14
        Me.Label_RightPierWidth.Text = "Right"
        Me.Label_RightPierWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_LeftPierWidth
        '
        Me.TextBox_LeftPierWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_LeftPierWidth.Location = New System.Drawing.Point(472, 104)
        Me.TextBox_LeftPierWidth.Name = "TextBox_LeftPierWidth"
        Me.TextBox_LeftPierWidth.Size = New System.Drawing.Size(88, 20)
        Me.TextBox_LeftPierWidth.TabIndex = 13
        Me.TextBox_LeftPierWidth.Text = "TextBox_LeftPierWidth"
        Me.TextBox_LeftPierWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_LeftPierWidth
        '
        Me.Label_LeftPierWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_LeftPierWidth.Location = New System.Drawing.Point(472, 80)
        Me.Label_LeftPierWidth.Name = "Label_LeftPierWidth"
        Me.Label_LeftPierWidth.Size = New System.Drawing.Size(88, 20)
        Me.Label_LeftPierWidth.TabIndex = 12
        Me.Label_LeftPierWidth.Text = "Left"
        Me.Label_LeftPierWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_GateWidth
        '
        Me.TextBox_GateWidth.Location = New System.Drawing.Point(280, 80)
        Me.TextBox_GateWidth.Name = "TextBox_GateWidth"
        Me.TextBox_GateWidth.Size = New System.Drawing.Size(93, 20)
        Me.TextBox_GateWidth.TabIndex = 11
        Me.TextBox_GateWidth.Text = "TextBox_GateWidth"
        '
        'Label_GateWidth
        '
        Me.Label_GateWidth.Location = New System.Drawing.Point(136, 80)
        Me.Label_GateWidth.Name = "Label_GateWidth"
        Me.Label_GateWidth.Size = New System.Drawing.Size(113, 19)
        Me.Label_GateWidth.TabIndex = 10
        Me.Label_GateWidth.Text = "Gate width, b"
        Me.Label_GateWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_p1
        '
        Me.TextBox_p1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_p1.Location = New System.Drawing.Point(648, 8)
        Me.TextBox_p1.Name = "TextBox_p1"
        Me.TextBox_p1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox_p1.TabIndex = 5
        Me.TextBox_p1.Text = "TextBox_p1"
        '
        'Label_p1
        '
        Me.Label_p1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_p1.Location = New System.Drawing.Point(480, 8)
        Me.Label_p1.Name = "Label_p1"
        Me.Label_p1.Size = New System.Drawing.Size(160, 20)
        Me.Label_p1.TabIndex = 0
        Me.Label_p1.Text = "Upstream sill height"
        Me.Label_p1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel6
        '
        Me.UnitsLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitsLabel6.BackColor = System.Drawing.SystemColors.Control
        Me.UnitsLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitsLabel6.Location = New System.Drawing.Point(472, 62)
        Me.UnitsLabel6.Name = "UnitsLabel6"
        Me.UnitsLabel6.Size = New System.Drawing.Size(296, 19)
        Me.UnitsLabel6.TabIndex = 55
        Me.UnitsLabel6.Text = "Pier widths, ft"
        Me.UnitsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button_ComputeGate2011)
        Me.TabPage3.Controls.Add(Me.Button_ComputeFlow2011)
        Me.TabPage3.Controls.Add(Me.QPanel)
        Me.TabPage3.Controls.Add(Me.GatePanel)
        Me.TabPage3.Controls.Add(Me.y1y3Warning)
        Me.TabPage3.Controls.Add(Me.Button_ClipGate)
        Me.TabPage3.Controls.Add(Me.Button_ClipQ)
        Me.TabPage3.Controls.Add(Me.Button_PrintGate)
        Me.TabPage3.Controls.Add(Me.Button_PrintQ)
        Me.TabPage3.Controls.Add(Me.UnitsLabel14)
        Me.TabPage3.Controls.Add(Me.UnitsLabel13)
        Me.TabPage3.Controls.Add(Me.LabelDrop)
        Me.TabPage3.Controls.Add(Me.TextBox_GateResults)
        Me.TabPage3.Controls.Add(Me.Button_ComputeGate)
        Me.TabPage3.Controls.Add(Me.Button_ComputeFlow)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label_y3)
        Me.TabPage3.Controls.Add(Me.Label_y1)
        Me.TabPage3.Controls.Add(Me.TextBox_y3)
        Me.TabPage3.Controls.Add(Me.TextBox_y1)
        Me.TabPage3.Controls.Add(Me.TextBox_QResults)
        Me.TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage3.Location = New System.Drawing.Point(4, 27)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(779, 691)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Tag = "2"
        Me.TabPage3.Text = "Single-Flow Solution"
        '
        'Button_ComputeGate2011
        '
        Me.Button_ComputeGate2011.Location = New System.Drawing.Point(8, 294)
        Me.Button_ComputeGate2011.Name = "Button_ComputeGate2011"
        Me.Button_ComputeGate2011.Size = New System.Drawing.Size(132, 34)
        Me.Button_ComputeGate2011.TabIndex = 52
        Me.Button_ComputeGate2011.Text = "Compute Gate Openings for Set Flow Rates"
        '
        'Button_ComputeFlow2011
        '
        Me.Button_ComputeFlow2011.Location = New System.Drawing.Point(7, 111)
        Me.Button_ComputeFlow2011.Name = "Button_ComputeFlow2011"
        Me.Button_ComputeFlow2011.Size = New System.Drawing.Size(133, 35)
        Me.Button_ComputeFlow2011.TabIndex = 51
        Me.Button_ComputeFlow2011.Text = "Compute Flow at Set Gate Openings"
        '
        'QPanel
        '
        Me.QPanel.BackColor = System.Drawing.SystemColors.Control
        Me.QPanel.Controls.Add(Me.QLabelDuplicate)
        Me.QPanel.Controls.Add(Me.TextBox_Q_Duplicate)
        Me.QPanel.Controls.Add(Me.UnitsLabelQ2)
        Me.QPanel.Location = New System.Drawing.Point(336, 296)
        Me.QPanel.Name = "QPanel"
        Me.QPanel.Size = New System.Drawing.Size(312, 40)
        Me.QPanel.TabIndex = 50
        Me.QPanel.Visible = False
        '
        'QLabelDuplicate
        '
        Me.QLabelDuplicate.Location = New System.Drawing.Point(4, 16)
        Me.QLabelDuplicate.Name = "QLabelDuplicate"
        Me.QLabelDuplicate.Size = New System.Drawing.Size(128, 19)
        Me.QLabelDuplicate.TabIndex = 50
        Me.QLabelDuplicate.Text = "Discharge setting, Q"
        Me.QLabelDuplicate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox_Q_Duplicate
        '
        Me.TextBox_Q_Duplicate.Location = New System.Drawing.Point(140, 16)
        Me.TextBox_Q_Duplicate.Name = "TextBox_Q_Duplicate"
        Me.TextBox_Q_Duplicate.Size = New System.Drawing.Size(72, 20)
        Me.TextBox_Q_Duplicate.TabIndex = 49
        Me.TextBox_Q_Duplicate.Text = "TextBox_Q_Duplicate"
        '
        'UnitsLabelQ2
        '
        Me.UnitsLabelQ2.BackColor = System.Drawing.SystemColors.Control
        Me.UnitsLabelQ2.Location = New System.Drawing.Point(220, 16)
        Me.UnitsLabelQ2.Name = "UnitsLabelQ2"
        Me.UnitsLabelQ2.Size = New System.Drawing.Size(88, 19)
        Me.UnitsLabelQ2.TabIndex = 51
        Me.UnitsLabelQ2.Text = "cfs"
        Me.UnitsLabelQ2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GatePanel
        '
        Me.GatePanel.Controls.Add(Me.UnitsLabel18)
        Me.GatePanel.Controls.Add(Me.GateLabelDuplicate)
        Me.GatePanel.Controls.Add(Me.TextBox_w_Duplicate)
        Me.GatePanel.Location = New System.Drawing.Point(336, 112)
        Me.GatePanel.Name = "GatePanel"
        Me.GatePanel.Size = New System.Drawing.Size(264, 40)
        Me.GatePanel.TabIndex = 49
        Me.GatePanel.Visible = False
        '
        'UnitsLabel18
        '
        Me.UnitsLabel18.Location = New System.Drawing.Point(224, 16)
        Me.UnitsLabel18.Name = "UnitsLabel18"
        Me.UnitsLabel18.Size = New System.Drawing.Size(27, 20)
        Me.UnitsLabel18.TabIndex = 48
        Me.UnitsLabel18.Text = "ft"
        Me.UnitsLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GateLabelDuplicate
        '
        Me.GateLabelDuplicate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GateLabelDuplicate.Location = New System.Drawing.Point(8, 16)
        Me.GateLabelDuplicate.Name = "GateLabelDuplicate"
        Me.GateLabelDuplicate.Size = New System.Drawing.Size(128, 20)
        Me.GateLabelDuplicate.TabIndex = 47
        Me.GateLabelDuplicate.Text = "Gate opening, w"
        Me.GateLabelDuplicate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox_w_Duplicate
        '
        Me.TextBox_w_Duplicate.Location = New System.Drawing.Point(144, 16)
        Me.TextBox_w_Duplicate.Name = "TextBox_w_Duplicate"
        Me.TextBox_w_Duplicate.Size = New System.Drawing.Size(72, 20)
        Me.TextBox_w_Duplicate.TabIndex = 46
        Me.TextBox_w_Duplicate.Text = "TextBox_w_Duplicate"
        '
        'y1y3Warning
        '
        Me.y1y3Warning.ForeColor = System.Drawing.Color.Red
        Me.y1y3Warning.Location = New System.Drawing.Point(8, 88)
        Me.y1y3Warning.Name = "y1y3Warning"
        Me.y1y3Warning.Size = New System.Drawing.Size(320, 14)
        Me.y1y3Warning.TabIndex = 42
        Me.y1y3Warning.Text = "Head drop must be positive!"
        Me.y1y3Warning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.y1y3Warning.Visible = False
        '
        'Button_ClipGate
        '
        Me.Button_ClipGate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ClipGate.Image = CType(resources.GetObject("Button_ClipGate.Image"), System.Drawing.Image)
        Me.Button_ClipGate.Location = New System.Drawing.Point(681, 296)
        Me.Button_ClipGate.Name = "Button_ClipGate"
        Me.Button_ClipGate.Size = New System.Drawing.Size(33, 34)
        Me.Button_ClipGate.TabIndex = 41
        '
        'Button_ClipQ
        '
        Me.Button_ClipQ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ClipQ.Image = CType(resources.GetObject("Button_ClipQ.Image"), System.Drawing.Image)
        Me.Button_ClipQ.Location = New System.Drawing.Point(677, 112)
        Me.Button_ClipQ.Name = "Button_ClipQ"
        Me.Button_ClipQ.Size = New System.Drawing.Size(33, 35)
        Me.Button_ClipQ.TabIndex = 40
        '
        'Button_PrintGate
        '
        Me.Button_PrintGate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_PrintGate.Image = CType(resources.GetObject("Button_PrintGate.Image"), System.Drawing.Image)
        Me.Button_PrintGate.Location = New System.Drawing.Point(728, 296)
        Me.Button_PrintGate.Name = "Button_PrintGate"
        Me.Button_PrintGate.Size = New System.Drawing.Size(33, 34)
        Me.Button_PrintGate.TabIndex = 37
        '
        'Button_PrintQ
        '
        Me.Button_PrintQ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_PrintQ.Image = CType(resources.GetObject("Button_PrintQ.Image"), System.Drawing.Image)
        Me.Button_PrintQ.Location = New System.Drawing.Point(725, 112)
        Me.Button_PrintQ.Name = "Button_PrintQ"
        Me.Button_PrintQ.Size = New System.Drawing.Size(33, 35)
        Me.Button_PrintQ.TabIndex = 36
        '
        'UnitsLabel14
        '
        Me.UnitsLabel14.Location = New System.Drawing.Point(300, 42)
        Me.UnitsLabel14.Name = "UnitsLabel14"
        Me.UnitsLabel14.Size = New System.Drawing.Size(27, 19)
        Me.UnitsLabel14.TabIndex = 35
        Me.UnitsLabel14.Text = "ft"
        Me.UnitsLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UnitsLabel13
        '
        Me.UnitsLabel13.Location = New System.Drawing.Point(300, 14)
        Me.UnitsLabel13.Name = "UnitsLabel13"
        Me.UnitsLabel13.Size = New System.Drawing.Size(27, 19)
        Me.UnitsLabel13.TabIndex = 34
        Me.UnitsLabel13.Text = "ft"
        Me.UnitsLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDrop
        '
        Me.LabelDrop.Location = New System.Drawing.Point(7, 69)
        Me.LabelDrop.Name = "LabelDrop"
        Me.LabelDrop.Size = New System.Drawing.Size(286, 21)
        Me.LabelDrop.TabIndex = 13
        Me.LabelDrop.Text = "Upstream-to-downstream head drop ="
        '
        'TextBox_GateResults
        '
        Me.TextBox_GateResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_GateResults.Location = New System.Drawing.Point(7, 336)
        Me.TextBox_GateResults.Multiline = True
        Me.TextBox_GateResults.Name = "TextBox_GateResults"
        Me.TextBox_GateResults.Size = New System.Drawing.Size(754, 352)
        Me.TextBox_GateResults.TabIndex = 11
        Me.TextBox_GateResults.Text = "TextBox_GateResults"
        '
        'Button_ComputeGate
        '
        Me.Button_ComputeGate.CausesValidation = False
        Me.Button_ComputeGate.Location = New System.Drawing.Point(184, 296)
        Me.Button_ComputeGate.Name = "Button_ComputeGate"
        Me.Button_ComputeGate.Size = New System.Drawing.Size(143, 34)
        Me.Button_ComputeGate.TabIndex = 10
        Me.Button_ComputeGate.Text = "Compute Gate Openings at Set Q's (KESTREL)"
        Me.Button_ComputeGate.Visible = False
        '
        'Button_ComputeFlow
        '
        Me.Button_ComputeFlow.Location = New System.Drawing.Point(186, 111)
        Me.Button_ComputeFlow.Name = "Button_ComputeFlow"
        Me.Button_ComputeFlow.Size = New System.Drawing.Size(142, 35)
        Me.Button_ComputeFlow.TabIndex = 8
        Me.Button_ComputeFlow.Text = "Compute Flow at Set Gate Openings (KESTREL routines)"
        Me.Button_ComputeFlow.Visible = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(333, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(427, 90)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = resources.GetString("Label12.Text")
        '
        'Label_y3
        '
        Me.Label_y3.Location = New System.Drawing.Point(7, 42)
        Me.Label_y3.Name = "Label_y3"
        Me.Label_y3.Size = New System.Drawing.Size(133, 20)
        Me.Label_y3.TabIndex = 6
        Me.Label_y3.Text = "Downstream Depth, y3"
        '
        'Label_y1
        '
        Me.Label_y1.Location = New System.Drawing.Point(7, 14)
        Me.Label_y1.Name = "Label_y1"
        Me.Label_y1.Size = New System.Drawing.Size(126, 21)
        Me.Label_y1.TabIndex = 5
        Me.Label_y1.Text = "Upstream Depth, y1"
        '
        'TextBox_y3
        '
        Me.TextBox_y3.Location = New System.Drawing.Point(153, 42)
        Me.TextBox_y3.Name = "TextBox_y3"
        Me.TextBox_y3.Size = New System.Drawing.Size(140, 20)
        Me.TextBox_y3.TabIndex = 2
        Me.TextBox_y3.Text = "TextBox_y3"
        '
        'TextBox_y1
        '
        Me.TextBox_y1.Location = New System.Drawing.Point(153, 14)
        Me.TextBox_y1.Name = "TextBox_y1"
        Me.TextBox_y1.Size = New System.Drawing.Size(140, 20)
        Me.TextBox_y1.TabIndex = 1
        Me.TextBox_y1.Text = "TextBox_y1"
        '
        'TextBox_QResults
        '
        Me.TextBox_QResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_QResults.Location = New System.Drawing.Point(8, 152)
        Me.TextBox_QResults.Multiline = True
        Me.TextBox_QResults.Name = "TextBox_QResults"
        Me.TextBox_QResults.Size = New System.Drawing.Size(754, 136)
        Me.TextBox_QResults.TabIndex = 9
        Me.TextBox_QResults.Text = "TextBox_QResults"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.TextBox_ColumnLabels)
        Me.TabPage4.Controls.Add(Me.UnitsLabel21)
        Me.TabPage4.Controls.Add(Me.UnitsLabel20)
        Me.TabPage4.Controls.Add(Me.ComboBox_yIncrement)
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.Label41)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Controls.Add(Me.Panel1)
        Me.TabPage4.Controls.Add(Me.ListBox_GatesToRate)
        Me.TabPage4.Controls.Add(Me.RadioButtonSelectedGates)
        Me.TabPage4.Controls.Add(Me.RadioButtonAllGates)
        Me.TabPage4.Controls.Add(Me.TextBox_y1Min)
        Me.TabPage4.Controls.Add(Me.TextBox_RatingTable)
        Me.TabPage4.Controls.Add(Me.Button_ClipRating)
        Me.TabPage4.Controls.Add(Me.Button_PrintRating)
        Me.TabPage4.Controls.Add(Me.ProgressBar1)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.VScrollBar1)
        Me.TabPage4.Controls.Add(Me.HScrollBar1)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.TextBox_y1Max)
        Me.TabPage4.Controls.Add(Me.TextBox_y3Max)
        Me.TabPage4.Controls.Add(Me.TextBox_y3Min)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.Button_ComputeRating)
        Me.TabPage4.Controls.Add(Me.TextBox_RowLabels)
        Me.TabPage4.Controls.Add(Me.Panel_Message)
        Me.TabPage4.Controls.Add(Me.LabelWarningSimilar)
        Me.TabPage4.Controls.Add(Me.ComboBox_Precision)
        Me.TabPage4.Controls.Add(Me.LabelPrecisionUnits)
        Me.TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage4.Location = New System.Drawing.Point(4, 27)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(779, 691)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Tag = "3"
        Me.TabPage4.Text = "Rating Table"
        '
        'TextBox_ColumnLabels
        '
        Me.TextBox_ColumnLabels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_ColumnLabels.BackColor = System.Drawing.Color.White
        Me.TextBox_ColumnLabels.Enabled = False
        Me.TextBox_ColumnLabels.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_ColumnLabels.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_ColumnLabels.Location = New System.Drawing.Point(224, 96)
        Me.TextBox_ColumnLabels.Name = "TextBox_ColumnLabels"
        Me.TextBox_ColumnLabels.Size = New System.Drawing.Size(536, 20)
        Me.TextBox_ColumnLabels.TabIndex = 6
        Me.TextBox_ColumnLabels.Text = "TextBox_ColumnLabels"
        '
        'UnitsLabel21
        '
        Me.UnitsLabel21.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UnitsLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitsLabel21.Location = New System.Drawing.Point(116, 408)
        Me.UnitsLabel21.Name = "UnitsLabel21"
        Me.UnitsLabel21.Size = New System.Drawing.Size(48, 16)
        Me.UnitsLabel21.TabIndex = 85
        Me.UnitsLabel21.Text = "(ft)"
        Me.UnitsLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UnitsLabel20
        '
        Me.UnitsLabel20.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.UnitsLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitsLabel20.Location = New System.Drawing.Point(444, 72)
        Me.UnitsLabel20.Name = "UnitsLabel20"
        Me.UnitsLabel20.Size = New System.Drawing.Size(48, 16)
        Me.UnitsLabel20.TabIndex = 84
        Me.UnitsLabel20.Text = "(ft)"
        Me.UnitsLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox_yIncrement
        '
        Me.ComboBox_yIncrement.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_yIncrement.Items.AddRange(New Object() {"0.001", "0.002", "0.005", "0.01", "0.02", "0.05", "0.1", "0.2", "0.5", "1", "2", "5", "10", "20", "50", "100", "200", "500"})
        Me.ComboBox_yIncrement.Location = New System.Drawing.Point(168, 96)
        Me.ComboBox_yIncrement.Name = "ComboBox_yIncrement"
        Me.ComboBox_yIncrement.Size = New System.Drawing.Size(54, 20)
        Me.ComboBox_yIncrement.TabIndex = 25
        Me.ComboBox_yIncrement.Text = "0.1"
        '
        'Label40
        '
        Me.Label40.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(120, 344)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 24)
        Me.Label40.TabIndex = 82
        Me.Label40.Text = "Depth"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(120, 328)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(40, 24)
        Me.Label41.TabIndex = 81
        Me.Label41.Text = "D/S"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(300, 72)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(112, 14)
        Me.Label39.TabIndex = 80
        Me.Label39.Text = "Upstream Depth,"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButton_ComputeGate)
        Me.Panel1.Controls.Add(Me.RadioButton_ComputeFlow)
        Me.Panel1.Controls.Add(Me.LabelRatingType)
        Me.Panel1.Controls.Add(Me.LabelFixedVarUnits)
        Me.Panel1.Controls.Add(Me.TextBox_PageValue)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(216, 64)
        Me.Panel1.TabIndex = 45
        '
        'RadioButton_ComputeGate
        '
        Me.RadioButton_ComputeGate.Location = New System.Drawing.Point(5, 20)
        Me.RadioButton_ComputeGate.Name = "RadioButton_ComputeGate"
        Me.RadioButton_ComputeGate.Size = New System.Drawing.Size(184, 16)
        Me.RadioButton_ComputeGate.TabIndex = 51
        Me.RadioButton_ComputeGate.Text = "Compute Gate Openings"
        '
        'RadioButton_ComputeFlow
        '
        Me.RadioButton_ComputeFlow.Checked = True
        Me.RadioButton_ComputeFlow.Location = New System.Drawing.Point(5, 4)
        Me.RadioButton_ComputeFlow.Name = "RadioButton_ComputeFlow"
        Me.RadioButton_ComputeFlow.Size = New System.Drawing.Size(184, 16)
        Me.RadioButton_ComputeFlow.TabIndex = 50
        Me.RadioButton_ComputeFlow.TabStop = True
        Me.RadioButton_ComputeFlow.Text = "Compute Discharges"
        '
        'LabelRatingType
        '
        Me.LabelRatingType.Location = New System.Drawing.Point(8, 44)
        Me.LabelRatingType.Name = "LabelRatingType"
        Me.LabelRatingType.Size = New System.Drawing.Size(96, 19)
        Me.LabelRatingType.TabIndex = 49
        Me.LabelRatingType.Text = "At gate opening ="
        Me.LabelRatingType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelFixedVarUnits
        '
        Me.LabelFixedVarUnits.Location = New System.Drawing.Point(160, 44)
        Me.LabelFixedVarUnits.Name = "LabelFixedVarUnits"
        Me.LabelFixedVarUnits.Size = New System.Drawing.Size(54, 19)
        Me.LabelFixedVarUnits.TabIndex = 47
        Me.LabelFixedVarUnits.Text = "ft"
        '
        'TextBox_PageValue
        '
        Me.TextBox_PageValue.Location = New System.Drawing.Point(104, 40)
        Me.TextBox_PageValue.Name = "TextBox_PageValue"
        Me.TextBox_PageValue.Size = New System.Drawing.Size(53, 20)
        Me.TextBox_PageValue.TabIndex = 46
        Me.TextBox_PageValue.Text = "PageValue"
        '
        'ListBox_GatesToRate
        '
        Me.ListBox_GatesToRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox_GatesToRate.Location = New System.Drawing.Point(8, 120)
        Me.ListBox_GatesToRate.Name = "ListBox_GatesToRate"
        Me.ListBox_GatesToRate.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_GatesToRate.Size = New System.Drawing.Size(104, 550)
        Me.ListBox_GatesToRate.TabIndex = 42
        '
        'RadioButtonSelectedGates
        '
        Me.RadioButtonSelectedGates.Location = New System.Drawing.Point(8, 100)
        Me.RadioButtonSelectedGates.Name = "RadioButtonSelectedGates"
        Me.RadioButtonSelectedGates.Size = New System.Drawing.Size(120, 16)
        Me.RadioButtonSelectedGates.TabIndex = 41
        Me.RadioButtonSelectedGates.Text = "&Selected Gates"
        '
        'RadioButtonAllGates
        '
        Me.RadioButtonAllGates.Checked = True
        Me.RadioButtonAllGates.Location = New System.Drawing.Point(8, 84)
        Me.RadioButtonAllGates.Name = "RadioButtonAllGates"
        Me.RadioButtonAllGates.Size = New System.Drawing.Size(120, 16)
        Me.RadioButtonAllGates.TabIndex = 40
        Me.RadioButtonAllGates.TabStop = True
        Me.RadioButtonAllGates.Text = "&All Gates"
        '
        'TextBox_y1Min
        '
        Me.TextBox_y1Min.Location = New System.Drawing.Point(224, 69)
        Me.TextBox_y1Min.Name = "TextBox_y1Min"
        Me.TextBox_y1Min.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_y1Min.TabIndex = 17
        Me.TextBox_y1Min.Text = "0.1"
        '
        'TextBox_RatingTable
        '
        Me.TextBox_RatingTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_RatingTable.BackColor = System.Drawing.Color.White
        Me.TextBox_RatingTable.Enabled = False
        Me.TextBox_RatingTable.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_RatingTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_RatingTable.Location = New System.Drawing.Point(224, 120)
        Me.TextBox_RatingTable.Multiline = True
        Me.TextBox_RatingTable.Name = "TextBox_RatingTable"
        Me.TextBox_RatingTable.Size = New System.Drawing.Size(536, 552)
        Me.TextBox_RatingTable.TabIndex = 4
        Me.TextBox_RatingTable.TabStop = False
        Me.TextBox_RatingTable.Text = "TextBox_RatingTable"
        Me.TextBox_RatingTable.WordWrap = False
        '
        'Button_ClipRating
        '
        Me.Button_ClipRating.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_ClipRating.ContextMenu = Me.ContextCopyMenu
        Me.Button_ClipRating.Image = CType(resources.GetObject("Button_ClipRating.Image"), System.Drawing.Image)
        Me.Button_ClipRating.Location = New System.Drawing.Point(400, 32)
        Me.Button_ClipRating.Name = "Button_ClipRating"
        Me.Button_ClipRating.Size = New System.Drawing.Size(24, 24)
        Me.Button_ClipRating.TabIndex = 39
        '
        'ContextCopyMenu
        '
        Me.ContextCopyMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCopySpaces, Me.MenuCopyTabs})
        '
        'MenuCopySpaces
        '
        Me.MenuCopySpaces.Index = 0
        Me.MenuCopySpaces.Text = "Copy with Spaces"
        '
        'MenuCopyTabs
        '
        Me.MenuCopyTabs.Index = 1
        Me.MenuCopyTabs.Text = "Copy with Tabs"
        '
        'Button_PrintRating
        '
        Me.Button_PrintRating.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_PrintRating.Image = CType(resources.GetObject("Button_PrintRating.Image"), System.Drawing.Image)
        Me.Button_PrintRating.Location = New System.Drawing.Point(368, 32)
        Me.Button_PrintRating.Name = "Button_PrintRating"
        Me.Button_PrintRating.Size = New System.Drawing.Size(24, 24)
        Me.Button_PrintRating.TabIndex = 38
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(552, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(160, 20)
        Me.ProgressBar1.TabIndex = 35
        Me.ProgressBar1.Visible = False
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.Location = New System.Drawing.Point(721, 55)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 14)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "max"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(224, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 14)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "min"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.Location = New System.Drawing.Point(120, 636)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 14)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "min"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(120, 136)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 14)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "max"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.Location = New System.Drawing.Point(536, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 14)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Precision of Results"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.LargeChange = 25
        Me.VScrollBar1.Location = New System.Drawing.Point(761, 120)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(15, 552)
        Me.VScrollBar1.TabIndex = 23
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar1.Location = New System.Drawing.Point(224, 672)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(536, 16)
        Me.HScrollBar1.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(168, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 24)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Depth Increment"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_y1Max
        '
        Me.TextBox_y1Max.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_y1Max.Location = New System.Drawing.Point(720, 69)
        Me.TextBox_y1Max.Name = "TextBox_y1Max"
        Me.TextBox_y1Max.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_y1Max.TabIndex = 18
        Me.TextBox_y1Max.Text = "1"
        '
        'TextBox_y3Max
        '
        Me.TextBox_y3Max.Location = New System.Drawing.Point(120, 120)
        Me.TextBox_y3Max.Name = "TextBox_y3Max"
        Me.TextBox_y3Max.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_y3Max.TabIndex = 16
        Me.TextBox_y3Max.Text = "1"
        '
        'TextBox_y3Min
        '
        Me.TextBox_y3Min.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_y3Min.Location = New System.Drawing.Point(120, 652)
        Me.TextBox_y3Min.Name = "TextBox_y3Min"
        Me.TextBox_y3Min.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_y3Min.TabIndex = 15
        Me.TextBox_y3Min.Text = "0.1"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label7.Location = New System.Drawing.Point(418, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 14)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "1"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label8.Location = New System.Drawing.Point(412, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 14)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "y"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.Location = New System.Drawing.Point(139, 392)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "3"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.Location = New System.Drawing.Point(132, 384)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "y"
        '
        'Button_ComputeRating
        '
        Me.Button_ComputeRating.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_ComputeRating.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_ComputeRating.Location = New System.Drawing.Point(304, 8)
        Me.Button_ComputeRating.Name = "Button_ComputeRating"
        Me.Button_ComputeRating.Size = New System.Drawing.Size(193, 21)
        Me.Button_ComputeRating.TabIndex = 10
        Me.Button_ComputeRating.Text = "Compute Total Discharges..."
        '
        'TextBox_RowLabels
        '
        Me.TextBox_RowLabels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_RowLabels.BackColor = System.Drawing.Color.White
        Me.TextBox_RowLabels.Enabled = False
        Me.TextBox_RowLabels.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_RowLabels.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_RowLabels.Location = New System.Drawing.Point(168, 120)
        Me.TextBox_RowLabels.Multiline = True
        Me.TextBox_RowLabels.Name = "TextBox_RowLabels"
        Me.TextBox_RowLabels.Size = New System.Drawing.Size(54, 552)
        Me.TextBox_RowLabels.TabIndex = 5
        Me.TextBox_RowLabels.Text = "TextBox_RowLabels"
        '
        'Panel_Message
        '
        Me.Panel_Message.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Message.Location = New System.Drawing.Point(208, 76)
        Me.Panel_Message.Name = "Panel_Message"
        Me.Panel_Message.Size = New System.Drawing.Size(621, 594)
        Me.Panel_Message.TabIndex = 28
        '
        'LabelWarningSimilar
        '
        Me.LabelWarningSimilar.Location = New System.Drawing.Point(296, 224)
        Me.LabelWarningSimilar.Name = "LabelWarningSimilar"
        Me.LabelWarningSimilar.Size = New System.Drawing.Size(320, 62)
        Me.LabelWarningSimilar.TabIndex = 0
        Me.LabelWarningSimilar.Text = "Rating tables can only be created when all gates are similar."
        '
        'ComboBox_Precision
        '
        Me.ComboBox_Precision.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_Precision.Items.AddRange(New Object() {"0.0001", "0.001", "0.01", "0.1", "1"})
        Me.ComboBox_Precision.Location = New System.Drawing.Point(648, 12)
        Me.ComboBox_Precision.Name = "ComboBox_Precision"
        Me.ComboBox_Precision.Size = New System.Drawing.Size(67, 21)
        Me.ComboBox_Precision.TabIndex = 26
        Me.ComboBox_Precision.Text = "0.1"
        '
        'LabelPrecisionUnits
        '
        Me.LabelPrecisionUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelPrecisionUnits.Location = New System.Drawing.Point(720, 16)
        Me.LabelPrecisionUnits.Name = "LabelPrecisionUnits"
        Me.LabelPrecisionUnits.Size = New System.Drawing.Size(46, 14)
        Me.LabelPrecisionUnits.TabIndex = 29
        Me.LabelPrecisionUnits.Text = "cfs"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.Label31)
        Me.TabPage5.Controls.Add(Me.VScrollBarFree)
        Me.TabPage5.Controls.Add(Me.HScrollBarFree)
        Me.TabPage5.Controls.Add(Me.Label35)
        Me.TabPage5.Controls.Add(Me.Label34)
        Me.TabPage5.Controls.Add(Me.ComboBox_FreeRowInc)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.UnitsLabel19)
        Me.TabPage5.Controls.Add(Me.Label38)
        Me.TabPage5.Controls.Add(Me.Label_FreeRows2)
        Me.TabPage5.Controls.Add(Me.Label_FreeRows1)
        Me.TabPage5.Controls.Add(Me.TextBox_Freey1Min)
        Me.TabPage5.Controls.Add(Me.Label30)
        Me.TabPage5.Controls.Add(Me.Label33)
        Me.TabPage5.Controls.Add(Me.TextBox_Freey1Max)
        Me.TabPage5.Controls.Add(Me.TextBox_FreeColumnLabels)
        Me.TabPage5.Controls.Add(Me.ListBox_FreeGatesToRate)
        Me.TabPage5.Controls.Add(Me.RadioButton_FreeSelectedGates)
        Me.TabPage5.Controls.Add(Me.RadioButton_FreeAllGates)
        Me.TabPage5.Controls.Add(Me.TextBox_FreeRatingTable)
        Me.TabPage5.Controls.Add(Me.Button_FreeClipRating)
        Me.TabPage5.Controls.Add(Me.Button_FreePrintRating)
        Me.TabPage5.Controls.Add(Me.FreeProgressBar)
        Me.TabPage5.Controls.Add(Me.Label23)
        Me.TabPage5.Controls.Add(Me.Label26)
        Me.TabPage5.Controls.Add(Me.Label27)
        Me.TabPage5.Controls.Add(Me.ComboBox_Freey1Increment)
        Me.TabPage5.Controls.Add(Me.LabelFreeDepthIncUnits)
        Me.TabPage5.Controls.Add(Me.Label29)
        Me.TabPage5.Controls.Add(Me.TextBox_FreeRowMax)
        Me.TabPage5.Controls.Add(Me.TextBox_FreeRowMin)
        Me.TabPage5.Controls.Add(Me.Label_FreeRows3)
        Me.TabPage5.Controls.Add(Me.Button_FreeComputeRating)
        Me.TabPage5.Controls.Add(Me.TextBox_FreeRowLabels)
        Me.TabPage5.Controls.Add(Me.ComboBox_FreePrecision)
        Me.TabPage5.Controls.Add(Me.LabelFreePrecisionUnits)
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.TabPage5.Controls.Add(Me.Panel_FreeMessage)
        Me.TabPage5.Location = New System.Drawing.Point(4, 27)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(779, 691)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Tag = "4"
        Me.TabPage5.Text = "Free-Flow Rating Table"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(249, 336)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(281, 18)
        Me.Label31.TabIndex = 85
        Me.Label31.Text = "Don't forget!  TabPage5.Tag=4 is required"
        Me.Label31.Visible = False
        '
        'VScrollBarFree
        '
        Me.VScrollBarFree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VScrollBarFree.LargeChange = 25
        Me.VScrollBarFree.Location = New System.Drawing.Point(761, 120)
        Me.VScrollBarFree.Name = "VScrollBarFree"
        Me.VScrollBarFree.Size = New System.Drawing.Size(15, 552)
        Me.VScrollBarFree.TabIndex = 84
        '
        'HScrollBarFree
        '
        Me.HScrollBarFree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBarFree.Location = New System.Drawing.Point(224, 672)
        Me.HScrollBarFree.Name = "HScrollBarFree"
        Me.HScrollBarFree.Size = New System.Drawing.Size(536, 16)
        Me.HScrollBarFree.TabIndex = 83
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(418, 81)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(14, 14)
        Me.Label35.TabIndex = 82
        Me.Label35.Text = "1"
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(412, 72)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(10, 14)
        Me.Label34.TabIndex = 69
        Me.Label34.Text = "y"
        '
        'ComboBox_FreeRowInc
        '
        Me.ComboBox_FreeRowInc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBox_FreeRowInc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_FreeRowInc.Items.AddRange(New Object() {"0.001", "0.002", "0.005", "0.01", "0.02", "0.05", "0.1", "0.2", "0.5", "1", "2", "5", "10", "20", "50", "100", "200", "500"})
        Me.ComboBox_FreeRowInc.Location = New System.Drawing.Point(113, 400)
        Me.ComboBox_FreeRowInc.Name = "ComboBox_FreeRowInc"
        Me.ComboBox_FreeRowInc.Size = New System.Drawing.Size(54, 20)
        Me.ComboBox_FreeRowInc.TabIndex = 81
        Me.ComboBox_FreeRowInc.Text = "0.1"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(116, 384)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 14)
        Me.Label11.TabIndex = 80
        Me.Label11.Text = "Increment"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UnitsLabel19
        '
        Me.UnitsLabel19.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.UnitsLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitsLabel19.Location = New System.Drawing.Point(444, 72)
        Me.UnitsLabel19.Name = "UnitsLabel19"
        Me.UnitsLabel19.Size = New System.Drawing.Size(48, 16)
        Me.UnitsLabel19.TabIndex = 79
        Me.UnitsLabel19.Text = "(ft)"
        Me.UnitsLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(300, 72)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 14)
        Me.Label38.TabIndex = 78
        Me.Label38.Text = "Upstream Depth,"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_FreeRows2
        '
        Me.Label_FreeRows2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label_FreeRows2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_FreeRows2.Location = New System.Drawing.Point(116, 344)
        Me.Label_FreeRows2.Name = "Label_FreeRows2"
        Me.Label_FreeRows2.Size = New System.Drawing.Size(48, 16)
        Me.Label_FreeRows2.TabIndex = 77
        Me.Label_FreeRows2.Text = "Opening"
        Me.Label_FreeRows2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_FreeRows1
        '
        Me.Label_FreeRows1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label_FreeRows1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_FreeRows1.Location = New System.Drawing.Point(124, 328)
        Me.Label_FreeRows1.Name = "Label_FreeRows1"
        Me.Label_FreeRows1.Size = New System.Drawing.Size(32, 16)
        Me.Label_FreeRows1.TabIndex = 76
        Me.Label_FreeRows1.Text = "Gate"
        Me.Label_FreeRows1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox_Freey1Min
        '
        Me.TextBox_Freey1Min.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Freey1Min.Location = New System.Drawing.Point(224, 69)
        Me.TextBox_Freey1Min.Name = "TextBox_Freey1Min"
        Me.TextBox_Freey1Min.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_Freey1Min.TabIndex = 70
        Me.TextBox_Freey1Min.Text = "0.1"
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(720, 56)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(40, 14)
        Me.Label30.TabIndex = 73
        Me.Label30.Text = "max"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(224, 56)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(40, 14)
        Me.Label33.TabIndex = 72
        Me.Label33.Text = "min"
        '
        'TextBox_Freey1Max
        '
        Me.TextBox_Freey1Max.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Freey1Max.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Freey1Max.Location = New System.Drawing.Point(720, 69)
        Me.TextBox_Freey1Max.Name = "TextBox_Freey1Max"
        Me.TextBox_Freey1Max.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_Freey1Max.TabIndex = 71
        Me.TextBox_Freey1Max.Text = "1"
        '
        'TextBox_FreeColumnLabels
        '
        Me.TextBox_FreeColumnLabels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_FreeColumnLabels.BackColor = System.Drawing.Color.White
        Me.TextBox_FreeColumnLabels.Enabled = False
        Me.TextBox_FreeColumnLabels.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_FreeColumnLabels.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_FreeColumnLabels.Location = New System.Drawing.Point(224, 96)
        Me.TextBox_FreeColumnLabels.Name = "TextBox_FreeColumnLabels"
        Me.TextBox_FreeColumnLabels.Size = New System.Drawing.Size(536, 20)
        Me.TextBox_FreeColumnLabels.TabIndex = 68
        Me.TextBox_FreeColumnLabels.Text = "TextBox_FreeColumnLabels"
        '
        'ListBox_FreeGatesToRate
        '
        Me.ListBox_FreeGatesToRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox_FreeGatesToRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox_FreeGatesToRate.Location = New System.Drawing.Point(8, 120)
        Me.ListBox_FreeGatesToRate.Name = "ListBox_FreeGatesToRate"
        Me.ListBox_FreeGatesToRate.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_FreeGatesToRate.Size = New System.Drawing.Size(104, 550)
        Me.ListBox_FreeGatesToRate.TabIndex = 67
        '
        'RadioButton_FreeSelectedGates
        '
        Me.RadioButton_FreeSelectedGates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_FreeSelectedGates.Location = New System.Drawing.Point(8, 100)
        Me.RadioButton_FreeSelectedGates.Name = "RadioButton_FreeSelectedGates"
        Me.RadioButton_FreeSelectedGates.Size = New System.Drawing.Size(120, 16)
        Me.RadioButton_FreeSelectedGates.TabIndex = 66
        Me.RadioButton_FreeSelectedGates.Text = "&Selected Gates"
        '
        'RadioButton_FreeAllGates
        '
        Me.RadioButton_FreeAllGates.Checked = True
        Me.RadioButton_FreeAllGates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_FreeAllGates.Location = New System.Drawing.Point(8, 84)
        Me.RadioButton_FreeAllGates.Name = "RadioButton_FreeAllGates"
        Me.RadioButton_FreeAllGates.Size = New System.Drawing.Size(120, 16)
        Me.RadioButton_FreeAllGates.TabIndex = 65
        Me.RadioButton_FreeAllGates.TabStop = True
        Me.RadioButton_FreeAllGates.Text = "&All Gates"
        '
        'TextBox_FreeRatingTable
        '
        Me.TextBox_FreeRatingTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_FreeRatingTable.BackColor = System.Drawing.Color.White
        Me.TextBox_FreeRatingTable.Enabled = False
        Me.TextBox_FreeRatingTable.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_FreeRatingTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_FreeRatingTable.Location = New System.Drawing.Point(224, 120)
        Me.TextBox_FreeRatingTable.Multiline = True
        Me.TextBox_FreeRatingTable.Name = "TextBox_FreeRatingTable"
        Me.TextBox_FreeRatingTable.Size = New System.Drawing.Size(536, 552)
        Me.TextBox_FreeRatingTable.TabIndex = 47
        Me.TextBox_FreeRatingTable.TabStop = False
        Me.TextBox_FreeRatingTable.Text = "TextBox_FreeRatingTable"
        Me.TextBox_FreeRatingTable.WordWrap = False
        '
        'Button_FreeClipRating
        '
        Me.Button_FreeClipRating.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_FreeClipRating.ContextMenu = Me.ContextCopyMenu
        Me.Button_FreeClipRating.Image = CType(resources.GetObject("Button_FreeClipRating.Image"), System.Drawing.Image)
        Me.Button_FreeClipRating.Location = New System.Drawing.Point(400, 32)
        Me.Button_FreeClipRating.Name = "Button_FreeClipRating"
        Me.Button_FreeClipRating.Size = New System.Drawing.Size(24, 24)
        Me.Button_FreeClipRating.TabIndex = 64
        '
        'Button_FreePrintRating
        '
        Me.Button_FreePrintRating.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_FreePrintRating.Image = CType(resources.GetObject("Button_FreePrintRating.Image"), System.Drawing.Image)
        Me.Button_FreePrintRating.Location = New System.Drawing.Point(368, 32)
        Me.Button_FreePrintRating.Name = "Button_FreePrintRating"
        Me.Button_FreePrintRating.Size = New System.Drawing.Size(24, 24)
        Me.Button_FreePrintRating.TabIndex = 63
        '
        'FreeProgressBar
        '
        Me.FreeProgressBar.Location = New System.Drawing.Point(309, 57)
        Me.FreeProgressBar.Name = "FreeProgressBar"
        Me.FreeProgressBar.Size = New System.Drawing.Size(160, 20)
        Me.FreeProgressBar.TabIndex = 62
        Me.FreeProgressBar.Visible = False
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(120, 636)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 14)
        Me.Label23.TabIndex = 61
        Me.Label23.Text = "min"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(120, 136)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 14)
        Me.Label26.TabIndex = 60
        Me.Label26.Text = "max"
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(536, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(106, 16)
        Me.Label27.TabIndex = 58
        Me.Label27.Text = "Precision of Results"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboBox_Freey1Increment
        '
        Me.ComboBox_Freey1Increment.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ComboBox_Freey1Increment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Freey1Increment.Items.AddRange(New Object() {"0.001", "0.002", "0.005", "0.01", "0.02", "0.05", "0.1", "0.2", "0.5", "1", "2", "5", "10", "20", "50", "100", "200", "500"})
        Me.ComboBox_Freey1Increment.Location = New System.Drawing.Point(600, 68)
        Me.ComboBox_Freey1Increment.Name = "ComboBox_Freey1Increment"
        Me.ComboBox_Freey1Increment.Size = New System.Drawing.Size(67, 21)
        Me.ComboBox_Freey1Increment.TabIndex = 56
        Me.ComboBox_Freey1Increment.Text = "0.1"
        '
        'LabelFreeDepthIncUnits
        '
        Me.LabelFreeDepthIncUnits.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LabelFreeDepthIncUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFreeDepthIncUnits.Location = New System.Drawing.Point(668, 73)
        Me.LabelFreeDepthIncUnits.Name = "LabelFreeDepthIncUnits"
        Me.LabelFreeDepthIncUnits.Size = New System.Drawing.Size(48, 16)
        Me.LabelFreeDepthIncUnits.TabIndex = 55
        Me.LabelFreeDepthIncUnits.Text = "ft"
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(502, 73)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(96, 16)
        Me.Label29.TabIndex = 54
        Me.Label29.Text = "y1 increment"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox_FreeRowMax
        '
        Me.TextBox_FreeRowMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_FreeRowMax.Location = New System.Drawing.Point(120, 120)
        Me.TextBox_FreeRowMax.Name = "TextBox_FreeRowMax"
        Me.TextBox_FreeRowMax.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_FreeRowMax.TabIndex = 53
        Me.TextBox_FreeRowMax.Text = "1"
        '
        'TextBox_FreeRowMin
        '
        Me.TextBox_FreeRowMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_FreeRowMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_FreeRowMin.Location = New System.Drawing.Point(120, 652)
        Me.TextBox_FreeRowMin.Name = "TextBox_FreeRowMin"
        Me.TextBox_FreeRowMin.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_FreeRowMin.TabIndex = 52
        Me.TextBox_FreeRowMin.Text = "0.1"
        '
        'Label_FreeRows3
        '
        Me.Label_FreeRows3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label_FreeRows3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_FreeRows3.Location = New System.Drawing.Point(116, 360)
        Me.Label_FreeRows3.Name = "Label_FreeRows3"
        Me.Label_FreeRows3.Size = New System.Drawing.Size(48, 16)
        Me.Label_FreeRows3.TabIndex = 50
        Me.Label_FreeRows3.Text = "(ft)"
        Me.Label_FreeRows3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_FreeComputeRating
        '
        Me.Button_FreeComputeRating.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_FreeComputeRating.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_FreeComputeRating.Location = New System.Drawing.Point(304, 8)
        Me.Button_FreeComputeRating.Name = "Button_FreeComputeRating"
        Me.Button_FreeComputeRating.Size = New System.Drawing.Size(193, 21)
        Me.Button_FreeComputeRating.TabIndex = 49
        Me.Button_FreeComputeRating.Text = "Compute Total Discharges..."
        '
        'TextBox_FreeRowLabels
        '
        Me.TextBox_FreeRowLabels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_FreeRowLabels.BackColor = System.Drawing.Color.White
        Me.TextBox_FreeRowLabels.Enabled = False
        Me.TextBox_FreeRowLabels.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_FreeRowLabels.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_FreeRowLabels.Location = New System.Drawing.Point(168, 120)
        Me.TextBox_FreeRowLabels.Multiline = True
        Me.TextBox_FreeRowLabels.Name = "TextBox_FreeRowLabels"
        Me.TextBox_FreeRowLabels.Size = New System.Drawing.Size(54, 552)
        Me.TextBox_FreeRowLabels.TabIndex = 48
        Me.TextBox_FreeRowLabels.Text = "TextBox_FreeRowLabels"
        '
        'ComboBox_FreePrecision
        '
        Me.ComboBox_FreePrecision.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_FreePrecision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_FreePrecision.Items.AddRange(New Object() {"0.0001", "0.001", "0.01", "0.1", "1"})
        Me.ComboBox_FreePrecision.Location = New System.Drawing.Point(648, 12)
        Me.ComboBox_FreePrecision.Name = "ComboBox_FreePrecision"
        Me.ComboBox_FreePrecision.Size = New System.Drawing.Size(67, 21)
        Me.ComboBox_FreePrecision.TabIndex = 57
        Me.ComboBox_FreePrecision.Text = "0.1"
        '
        'LabelFreePrecisionUnits
        '
        Me.LabelFreePrecisionUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFreePrecisionUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFreePrecisionUnits.Location = New System.Drawing.Point(720, 16)
        Me.LabelFreePrecisionUnits.Name = "LabelFreePrecisionUnits"
        Me.LabelFreePrecisionUnits.Size = New System.Drawing.Size(46, 14)
        Me.LabelFreePrecisionUnits.TabIndex = 59
        Me.LabelFreePrecisionUnits.Text = "cfs"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RadioButton_FreeComputeGate)
        Me.Panel2.Controls.Add(Me.RadioButton_FreeComputeFlow)
        Me.Panel2.Location = New System.Drawing.Point(8, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(216, 48)
        Me.Panel2.TabIndex = 46
        '
        'RadioButton_FreeComputeGate
        '
        Me.RadioButton_FreeComputeGate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_FreeComputeGate.Location = New System.Drawing.Point(5, 20)
        Me.RadioButton_FreeComputeGate.Name = "RadioButton_FreeComputeGate"
        Me.RadioButton_FreeComputeGate.Size = New System.Drawing.Size(184, 16)
        Me.RadioButton_FreeComputeGate.TabIndex = 51
        Me.RadioButton_FreeComputeGate.Text = "Compute Gate Openings"
        '
        'RadioButton_FreeComputeFlow
        '
        Me.RadioButton_FreeComputeFlow.Checked = True
        Me.RadioButton_FreeComputeFlow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_FreeComputeFlow.Location = New System.Drawing.Point(5, 4)
        Me.RadioButton_FreeComputeFlow.Name = "RadioButton_FreeComputeFlow"
        Me.RadioButton_FreeComputeFlow.Size = New System.Drawing.Size(184, 16)
        Me.RadioButton_FreeComputeFlow.TabIndex = 50
        Me.RadioButton_FreeComputeFlow.TabStop = True
        Me.RadioButton_FreeComputeFlow.Text = "Compute Discharges"
        '
        'Panel_FreeMessage
        '
        Me.Panel_FreeMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_FreeMessage.Location = New System.Drawing.Point(208, 76)
        Me.Panel_FreeMessage.Name = "Panel_FreeMessage"
        Me.Panel_FreeMessage.Size = New System.Drawing.Size(621, 594)
        Me.Panel_FreeMessage.TabIndex = 75
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label28)
        Me.TabPage6.Location = New System.Drawing.Point(4, 27)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(779, 691)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Tag = "5"
        Me.TabPage6.Text = "3D Rating Book"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(195, 317)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(281, 18)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Don't forget!  TabPage6.Tag=5 is required"
        Me.Label28.Visible = False
        '
        'Label_BatchProgress
        '
        Me.Label_BatchProgress.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_BatchProgress.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Label_BatchProgress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_BatchProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_BatchProgress.Location = New System.Drawing.Point(300, 250)
        Me.Label_BatchProgress.Name = "Label_BatchProgress"
        Me.Label_BatchProgress.Size = New System.Drawing.Size(256, 20)
        Me.Label_BatchProgress.TabIndex = 5
        Me.Label_BatchProgress.Text = "Label_BatchProgress"
        Me.Label_BatchProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_BatchProgress.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem6, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuNew, Me.MenuOpen, Me.MenuClose, Me.MenuItem10, Me.MenuSave, Me.MenuSaveAs, Me.MenuItem_BatchExport, Me.MenuItem15, Me.MenuItem_ProcessBatch, Me.MenuItem17, Me.MenuPrintSetup, Me.MenuRecentSeparator, Me.MenuFile1, Me.MenuFile2, Me.MenuFile3, Me.MenuFile4, Me.MenuFile5, Me.MenuFile6, Me.MenuFile7, Me.MenuFile8, Me.MenuFile9, Me.MenuFile10, Me.MenuItem8, Me.MenuExit})
        Me.MenuItem1.Text = "&File"
        '
        'MenuNew
        '
        Me.MenuNew.Index = 0
        Me.MenuNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.MenuNew.Text = "&New..."
        '
        'MenuOpen
        '
        Me.MenuOpen.Index = 1
        Me.MenuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuOpen.Text = "&Open..."
        '
        'MenuClose
        '
        Me.MenuClose.Index = 2
        Me.MenuClose.Text = "&Close"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "-"
        '
        'MenuSave
        '
        Me.MenuSave.Index = 4
        Me.MenuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuSave.Text = "&Save"
        '
        'MenuSaveAs
        '
        Me.MenuSaveAs.Index = 5
        Me.MenuSaveAs.Text = "Save &As..."
        '
        'MenuItem_BatchExport
        '
        Me.MenuItem_BatchExport.Index = 6
        Me.MenuItem_BatchExport.Text = "&Export Batch Data..."
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 7
        Me.MenuItem15.Text = "-"
        '
        'MenuItem_ProcessBatch
        '
        Me.MenuItem_ProcessBatch.Index = 8
        Me.MenuItem_ProcessBatch.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.MenuItem_ProcessBatch.Text = "Process &Batch Data..."
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 9
        Me.MenuItem17.Text = "-"
        '
        'MenuPrintSetup
        '
        Me.MenuPrintSetup.Index = 10
        Me.MenuPrintSetup.Text = "Print Set&up..."
        '
        'MenuRecentSeparator
        '
        Me.MenuRecentSeparator.Index = 11
        Me.MenuRecentSeparator.Text = "-"
        '
        'MenuFile1
        '
        Me.MenuFile1.Index = 12
        Me.MenuFile1.Text = "&1 File1"
        '
        'MenuFile2
        '
        Me.MenuFile2.Index = 13
        Me.MenuFile2.Text = "&2 File2"
        '
        'MenuFile3
        '
        Me.MenuFile3.Index = 14
        Me.MenuFile3.Text = "&3 File3"
        '
        'MenuFile4
        '
        Me.MenuFile4.Index = 15
        Me.MenuFile4.Text = "&4 File4"
        '
        'MenuFile5
        '
        Me.MenuFile5.Index = 16
        Me.MenuFile5.Text = "&5 File5"
        '
        'MenuFile6
        '
        Me.MenuFile6.Index = 17
        Me.MenuFile6.Text = "&6 File6"
        '
        'MenuFile7
        '
        Me.MenuFile7.Index = 18
        Me.MenuFile7.Text = "&7 File7"
        '
        'MenuFile8
        '
        Me.MenuFile8.Index = 19
        Me.MenuFile8.Text = "&8 File8"
        '
        'MenuFile9
        '
        Me.MenuFile9.Index = 20
        Me.MenuFile9.Text = "&9 File9"
        '
        'MenuFile10
        '
        Me.MenuFile10.Index = 21
        Me.MenuFile10.Text = "1&0 File10"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 22
        Me.MenuItem8.Text = "-"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 23
        Me.MenuExit.Text = "E&xit"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menu_Options_Units, Me.Menu_UnitsConvert, Me.MenuItem2, Me.MenuUserName, Me.MenuItem18, Me.MenuExportTabs, Me.MenuItem9, Me.MenuSaveDefaults, Me.MenuSaveSettingsOnExit})
        Me.MenuItem6.Text = "&Options"
        '
        'Menu_Options_Units
        '
        Me.Menu_Options_Units.Index = 0
        Me.Menu_Options_Units.Text = "Select &Units"
        '
        'Menu_UnitsConvert
        '
        Me.Menu_UnitsConvert.Index = 1
        Me.Menu_UnitsConvert.Text = "&Change Display Units (Keep Values)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'MenuUserName
        '
        Me.MenuUserName.Index = 3
        Me.MenuUserName.Text = "User &Name"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 4
        Me.MenuItem18.Text = "-"
        '
        'MenuExportTabs
        '
        Me.MenuExportTabs.Index = 5
        Me.MenuExportTabs.Text = "Export Rating Tables with Tabs"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "-"
        '
        'MenuSaveDefaults
        '
        Me.MenuSaveDefaults.Index = 7
        Me.MenuSaveDefaults.Text = "Save Current Settings as &Defaults"
        '
        'MenuSaveSettingsOnExit
        '
        Me.MenuSaveSettingsOnExit.Checked = True
        Me.MenuSaveSettingsOnExit.Index = 8
        Me.MenuSaveSettingsOnExit.RadioCheck = True
        Me.MenuSaveSettingsOnExit.Text = "Save Settings on E&xit"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuAbout})
        Me.MenuItem5.Text = "&Help"
        '
        'MenuAbout
        '
        Me.MenuAbout.Index = 0
        Me.MenuAbout.Text = "&About"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 729)
        Me.Controls.Add(Me.Label_BatchProgress)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.Text = "WinGate - beta_0.28 (03/27/2013)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox_Radial.ResumeLayout(False)
        Me.GroupBox_Radial.PerformLayout()
        CType(Me.PictureBox_Check, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_GateProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.QPanel.ResumeLayout(False)
        Me.QPanel.PerformLayout()
        Me.GatePanel.ResumeLayout(False)
        Me.GatePanel.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
