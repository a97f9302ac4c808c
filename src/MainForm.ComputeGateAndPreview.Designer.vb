Partial Class MainForm
    Inherits System.Windows.Forms.Form
    Friend WithEvents Button_ComputeGate2011 As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

End Class
