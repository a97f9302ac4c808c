Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents CheckBox_DrawTailwater As System.Windows.Forms.CheckBox
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents MenuFile1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFile10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecentSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuUserName As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSaveDefaults As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Public WithEvents MenuSaveSettingsOnExit As System.Windows.Forms.MenuItem
    Friend WithEvents TextBox_y1Max As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_y1Min As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_y3Max As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_y3Min As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_RatingTable As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_yIncrement As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Precision As System.Windows.Forms.ComboBox
    Friend WithEvents Panel_Message As System.Windows.Forms.Panel
    Friend WithEvents LabelPrecisionUnits As System.Windows.Forms.Label
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelDrop As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel13 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel14 As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Check As System.Windows.Forms.PictureBox
    Friend WithEvents MenuPrintSetup As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents Button_PrintRating As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents Button_PrintGate As System.Windows.Forms.Button
    Friend WithEvents Button_PrintQ As System.Windows.Forms.Button
    Friend WithEvents Button_ComputeGate As System.Windows.Forms.Button
    Friend WithEvents Button_ComputeFlow As System.Windows.Forms.Button
    Friend WithEvents Button_ComputeRating As System.Windows.Forms.Button
    Friend WithEvents MenuItem_BatchExport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem_ProcessBatch As System.Windows.Forms.MenuItem

#End Region

End Class
