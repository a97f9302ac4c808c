Option Strict On
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddGateForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_BeforeAfter As System.Windows.Forms.ComboBox
    Friend WithEvents Label_NGates As System.Windows.Forms.Label
    Friend WithEvents TextBox_GateNum As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_NumGatesToAdd As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_Specific As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Last As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_First As System.Windows.Forms.RadioButton
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox_NumGatesToAdd = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox_BeforeAfter = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox_GateNum = New System.Windows.Forms.TextBox
        Me.Label_NGates = New System.Windows.Forms.Label
        Me.RadioButton_Specific = New System.Windows.Forms.RadioButton
        Me.RadioButton_Last = New System.Windows.Forms.RadioButton
        Me.RadioButton_First = New System.Windows.Forms.RadioButton
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Number of gates to add"
        '
        'TextBox_NumGatesToAdd
        '
        Me.TextBox_NumGatesToAdd.Location = New System.Drawing.Point(147, 14)
        Me.TextBox_NumGatesToAdd.Name = "TextBox_NumGatesToAdd"
        Me.TextBox_NumGatesToAdd.Size = New System.Drawing.Size(80, 20)
        Me.TextBox_NumGatesToAdd.TabIndex = 0
        Me.TextBox_NumGatesToAdd.Text = "TextBox_NumGatesToAdd"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Add gates"
        '
        'ComboBox_BeforeAfter
        '
        Me.ComboBox_BeforeAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_BeforeAfter.Items.AddRange(New Object() {"Before", "After"})
        Me.ComboBox_BeforeAfter.Location = New System.Drawing.Point(73, 49)
        Me.ComboBox_BeforeAfter.Name = "ComboBox_BeforeAfter"
        Me.ComboBox_BeforeAfter.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox_BeforeAfter.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox_GateNum)
        Me.GroupBox1.Controls.Add(Me.Label_NGates)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Specific)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Last)
        Me.GroupBox1.Controls.Add(Me.RadioButton_First)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 83)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(307, 125)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gate..."
        '
        'TextBox_GateNum
        '
        Me.TextBox_GateNum.Location = New System.Drawing.Point(67, 78)
        Me.TextBox_GateNum.Name = "TextBox_GateNum"
        Me.TextBox_GateNum.Size = New System.Drawing.Size(40, 20)
        Me.TextBox_GateNum.TabIndex = 3
        Me.TextBox_GateNum.Text = "TextBox_GateNum"
        '
        'Label_NGates
        '
        Me.Label_NGates.Location = New System.Drawing.Point(113, 83)
        Me.Label_NGates.Name = "Label_NGates"
        Me.Label_NGates.Size = New System.Drawing.Size(94, 14)
        Me.Label_NGates.TabIndex = 3
        Me.Label_NGates.Text = "of...nn"
        '
        'RadioButton_Specific
        '
        Me.RadioButton_Specific.Location = New System.Drawing.Point(13, 83)
        Me.RadioButton_Specific.Name = "RadioButton_Specific"
        Me.RadioButton_Specific.Size = New System.Drawing.Size(47, 14)
        Me.RadioButton_Specific.TabIndex = 2
        Me.RadioButton_Specific.Text = "Gate "
        '
        'RadioButton_Last
        '
        Me.RadioButton_Last.Location = New System.Drawing.Point(13, 55)
        Me.RadioButton_Last.Name = "RadioButton_Last"
        Me.RadioButton_Last.Size = New System.Drawing.Size(147, 14)
        Me.RadioButton_Last.TabIndex = 1
        Me.RadioButton_Last.Text = "Last"
        '
        'RadioButton_First
        '
        Me.RadioButton_First.Location = New System.Drawing.Point(13, 28)
        Me.RadioButton_First.Name = "RadioButton_First"
        Me.RadioButton_First.Size = New System.Drawing.Size(154, 14)
        Me.RadioButton_First.TabIndex = 0
        Me.RadioButton_First.Text = "First"
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(273, 222)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(47, 21)
        Me.Button_OK.TabIndex = 5
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(13, 222)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(47, 21)
        Me.Button_Cancel.TabIndex = 6
        Me.Button_Cancel.Text = "Cancel"
        '
        'AddGateForm
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(341, 255)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ComboBox_BeforeAfter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_NumGatesToAdd)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddGateForm"
        Me.ShowInTaskbar = False
        Me.Text = "AddGateForm"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
