' Declares the main window's controls and a set of public fields that hold form-wide state:
' display flags, two integer constants, Boolean switches, and paired text, count and numeric-array
' fields for two tables. Every control is a Friend WithEvents field, so other code in the same
' partial class can attach handlers with Handles clauses, and any code in the assembly can reach
' the controls. None of the fields has an initializer here, so each starts at its type's default
' (False, 0 or Nothing) until other code assigns it. Option Strict Off applies only to code in
' this file, allowing implicit narrowing conversions and late binding.
Option Strict Off
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Forms Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a different control to one moves every
    ''' Handles-based handler from the old instance to the new one, and setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' MainMenu, MenuItem and, further down, ContextMenu are the older Windows Forms menu classes
    ''' rather than the ToolStrip-based ones, so menu handlers respond to MenuItem.Click.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAbout As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The file dialogs are components whose ShowDialog result must be checked before FileName is
    ''' read, because a cancelled dialog leaves the previous name in place.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label_BedDrop As System.Windows.Forms.Label
    Friend WithEvents TextBox_BedDrop As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_L3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_b3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Z3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Width_Gates_and_Piers As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_b1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Z1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_StructureName As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_y1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_y3 As System.Windows.Forms.TextBox
    Friend WithEvents Label_y1 As System.Windows.Forms.Label
    Friend WithEvents Label_y3 As System.Windows.Forms.Label
    Friend WithEvents Label_p1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_p1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_GateWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label_GateWidth As System.Windows.Forms.Label
    Friend WithEvents TextBox_LeftPierWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label_LeftPierWidth As System.Windows.Forms.Label
    Friend WithEvents TextBox_RightPierWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label_RightPierWidth As System.Windows.Forms.Label
    Friend WithEvents Label_MiddlePiersWidth As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button_AddGate As System.Windows.Forms.Button
    Friend WithEvents Button_DeleteGates As System.Windows.Forms.Button
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_Options_Units As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_UnitsConvert As System.Windows.Forms.MenuItem
    Friend WithEvents ListBox_Gates As System.Windows.Forms.ListBox
    Friend WithEvents TextBox_MiddlePiersWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label_w As System.Windows.Forms.Label
    Friend WithEvents TextBox_w As System.Windows.Forms.TextBox
    Friend WithEvents Label_Temperature As System.Windows.Forms.Label
    Friend WithEvents TextBox_Temperature As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabelMaster As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel1 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel4 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel8 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel9 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabelTemperature As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Description As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel10 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel11 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel12 As System.Windows.Forms.Label
    Friend WithEvents Label_hvTailwater As System.Windows.Forms.Label
    Friend WithEvents Label_SideSlopeTailwater As System.Windows.Forms.Label
    Friend WithEvents Label_BaseWidthTailwater As System.Windows.Forms.Label
    Friend WithEvents Label_SideSlopeApproach As System.Windows.Forms.Label
    Friend WithEvents Label_BaseWidthApproach As System.Windows.Forms.Label
    ''' <summary>
    ''' The approach and tailwater radio buttons are declared in pairs; Windows Forms makes radio
    ''' buttons mutually exclusive only among siblings in the same container, so each pair needs its
    ''' own parent container to act as a separate choice.
    ''' </summary>
    Friend WithEvents RadioButton_TrapezoidalApproach As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_RectangularApproach As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_RectangularTailwater As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TrapezoidalTailwater As System.Windows.Forms.RadioButton
    Friend WithEvents Label_hvApproach As System.Windows.Forms.Label
    Friend WithEvents PictureBox_GateProfile As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNew As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuClose As System.Windows.Forms.MenuItem
    Friend WithEvents CheckBox_MatchWidth_Approach As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_MatchWidth_Tailwater As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_QResults As System.Windows.Forms.TextBox
    Friend WithEvents UnitsLabelQ As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Q As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_GateResults As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_RowLabels As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_ColumnLabels As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_DrawApproach As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_DrawGates As System.Windows.Forms.CheckBox
    Friend WithEvents Button_ClipRating As System.Windows.Forms.Button
    Friend WithEvents Button_ClipQ As System.Windows.Forms.Button
    Friend WithEvents Button_ClipGate As System.Windows.Forms.Button
    Friend WithEvents Button_RedrawStructure As System.Windows.Forms.Button
    Friend WithEvents y1y3Warning As System.Windows.Forms.Label
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExportTabs As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The ContextMenu is declared apart from MainMenu1 and takes effect only when assigned to a
    ''' control's ContextMenu property.
    ''' </summary>
    Friend WithEvents ContextCopyMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuCopySpaces As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCopyTabs As System.Windows.Forms.MenuItem
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    ''' <summary>
    ''' For ComboBox fields, SelectedIndexChanged also fires when code sets SelectedIndex or the
    ''' Items change, not only when the user picks an item.
    ''' </summary>
    Friend WithEvents ComboBox_GateType As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonRedraw As System.Windows.Forms.Button
    Friend WithEvents Labeldegrees As System.Windows.Forms.Label
    Friend WithEvents ButtonComputeArc As System.Windows.Forms.Button
    Friend WithEvents UnitsLabel3 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel2 As System.Windows.Forms.Label
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents ComboBox_GateSeal As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_TrunnionHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label_TrunnionHeight As System.Windows.Forms.Label
    Friend WithEvents TextBox_Radius As System.Windows.Forms.TextBox
    Friend WithEvents Label_Radius As System.Windows.Forms.Label
    Friend WithEvents TextBox_GateArc As System.Windows.Forms.TextBox
    Friend WithEvents Label_SealType As System.Windows.Forms.Label
    Friend WithEvents Label_GateArc As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Radial As System.Windows.Forms.GroupBox
    Friend WithEvents UnitsLabel6 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox_UpDepth As System.Windows.Forms.TextBox
    Friend WithEvents UnitsLabel16 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox_DownDepth As System.Windows.Forms.TextBox
    Friend WithEvents LabelWarningSimilar As System.Windows.Forms.Label
    Friend WithEvents RadioButtonAllGates As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelectedGates As System.Windows.Forms.RadioButton
    Friend WithEvents ListBox_GatesToRate As System.Windows.Forms.ListBox
    Friend WithEvents UnitsLabel15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel17 As System.Windows.Forms.Label
    Friend WithEvents TextBox_GateHeight As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The Panel fields group other controls, so hiding or disabling a panel also hides or disables
    ''' every control inside it.
    ''' </summary>
    Friend WithEvents GatePanel As System.Windows.Forms.Panel
    Friend WithEvents UnitsLabel18 As System.Windows.Forms.Label
    Friend WithEvents GateLabelDuplicate As System.Windows.Forms.Label
    Friend WithEvents TextBox_w_Duplicate As System.Windows.Forms.TextBox
    Friend WithEvents QPanel As System.Windows.Forms.Panel
    Friend WithEvents UnitsLabelQ2 As System.Windows.Forms.Label
    Friend WithEvents QLabelDuplicate As System.Windows.Forms.Label
    Friend WithEvents TextBox_Q_Duplicate As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelFixedVarUnits As System.Windows.Forms.Label
    Friend WithEvents TextBox_PageValue As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_ComputeGate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ComputeFlow As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' The three draw flags are plain public Booleans that start as False, so nothing reads as
    ''' enabled until code sets them.
    ''' </summary>
    Public flagDrawApproach As Boolean
    Public flagDrawGates As Boolean
    Public flagDrawTailwater As Boolean
    ''' <summary>
    ''' LastTab defaults to 0, which is also the index of the first TabPage in a TabControl.
    ''' </summary>
    Public LastTab As Integer


    ''' <summary>
    ''' Const members are implicitly Shared, so these two values can be read as
    ''' MainForm.cGateOpenings and MainForm.cTotalFlow without an instance; being distinct (0 and
    ''' 1), they can serve as selector values in comparisons or Select Case.
    ''' </summary>
    Public Const cGateOpenings As Integer = 0
    Public Const cTotalFlow As Integer = 1
    ''' <summary>
    ''' These public Booleans start False; any code holding a reference to the form can change them,
    ''' so their value at any moment depends on the order in which that code runs.
    ''' </summary>
    Public RunGateSealChangeEvent As Boolean
    Public RunGateTypeChangeEvent As Boolean
    ''' <summary>
    ''' Both table flags start False and are read and written only through other code; a False
    ''' default means neither table counts as fresh until something sets the flag.
    ''' </summary>
    Public FlagRatingTableFresh As Boolean
    Public FlagFreeRatingTableFresh As Boolean

#End Region
    ''' <summary>
    ''' Dim at class level declares Private fields; b1 and g1 start as Nothing, and a Graphics
    ''' object must be disposed by whichever code creates it.
    ''' </summary>
    Dim b1 As Bitmap, g1 As Graphics
    Public ColumnHeadingsText As String
    Public FreeColumnHeadingsText As String
    ''' <summary>
    ''' Each declarator on a line has its own As clause, so pairs like this declare two independent
    ''' Integer fields that both start at 0.
    ''' </summary>
    Public FixedColumnWidth As Integer, FreeFixedColumnWidth As Integer
    Public NColumns As Integer, NFreeColumns As Integer
    Public VisibleCharacters As Integer, FreeVisibleCharacters As Integer
    ''' <summary>
    ''' Single gives about seven significant digits, so converted values are rounded at that
    ''' precision.
    ''' </summary>
    Public ConversionFactor As Single, FreeRatingConversionFactor As Single
    Public RowHeadingsText As String, FreeRowHeadingsText As String
    Public NRows As Integer, NFreeRows As Integer
    Public VisibleRows As Integer, FreeVisibleRows As Integer
    ''' <summary>
    ''' Arrays declared with empty parentheses have no bounds and stay Nothing until ReDim or an
    ''' assignment gives them storage, so reading an element or Length before that throws
    ''' NullReferenceException.
    ''' </summary>
    Public RatingTableText() As String, FreeRatingTableText() As String
    ''' <summary>
    ''' datafmt starts as Nothing; passing Nothing as a format string to ToString or String.Format
    ''' behaves like the general format.
    ''' </summary>
    Public datafmt As String
    Public FullRatingTable As String, FullFreeRatingTable As String
    ''' <summary>
    ''' RatingTableData is a two-dimensional array with no bounds yet; GetUpperBound(0) and
    ''' GetUpperBound(1) give its row and column limits once it is sized.
    ''' </summary>
    Public RatingTableData(,) As Single
    ''' <summary>
    ''' One Dim line can mix scalars and arrays: MaxData and FreeMaxResult are Single scalars that
    ''' start at 0, while FreeRatingTableData is a separate two-dimensional array that stays Nothing
    ''' until sized.
    ''' </summary>
    Public MaxData As Single, FreeMaxResult As Single, FreeRatingTableData(,) As Single

End Class
