Partial Class MainForm
    Inherits System.Windows.Forms.Form


    Friend WithEvents LabelRatingType As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_FreeComputeFlow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_FreeComputeGate As System.Windows.Forms.RadioButton
    Friend WithEvents LabelFreeDepthIncUnits As System.Windows.Forms.Label
    Friend WithEvents LabelFreePrecisionUnits As System.Windows.Forms.Label
    Friend WithEvents Button_FreeComputeRating As System.Windows.Forms.Button
    Friend WithEvents Label_FreeRows2 As System.Windows.Forms.Label
    Friend WithEvents Label_FreeRows1 As System.Windows.Forms.Label
    Friend WithEvents ListBox_FreeGatesToRate As System.Windows.Forms.ListBox
    Friend WithEvents RadioButton_FreeSelectedGates As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_FreeAllGates As System.Windows.Forms.RadioButton
    Friend WithEvents Button_FreeClipRating As System.Windows.Forms.Button
    Friend WithEvents Button_FreePrintRating As System.Windows.Forms.Button
    Friend WithEvents FreeProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBox_FreeRowMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FreeRowMin As System.Windows.Forms.TextBox
    Friend WithEvents Label_FreeRows3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_FreePrecision As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_Freey1Min As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Freey1Max As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FreeColumnLabels As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FreeRatingTable As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_FreeRowLabels As System.Windows.Forms.TextBox
    Friend WithEvents Panel_FreeMessage As System.Windows.Forms.Panel
    Friend WithEvents UnitsLabel19 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel20 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel21 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_FreeRowInc As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Freey1Increment As System.Windows.Forms.ComboBox
    Friend WithEvents HScrollBarFree As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBarFree As System.Windows.Forms.VScrollBar
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox_SiphonK As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Kentrance As System.Windows.Forms.TextBox
    Friend WithEvents Label_BatchProgress As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage

    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ExtendPiersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Button_ComputeFlow2011 As System.Windows.Forms.Button
End Class
