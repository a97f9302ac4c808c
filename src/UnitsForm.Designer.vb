Partial Class UnitsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ListBox_LengthUnits As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_VelUnits As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_FlowUnits As System.Windows.Forms.ListBox
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox_TemperatureUnits As System.Windows.Forms.ListBox
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.ListBox_LengthUnits = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBox_VelUnits = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListBox_FlowUnits = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListBox_TemperatureUnits = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(328, 264)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(53, 21)
        Me.Button_OK.TabIndex = 3
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(16, 264)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(54, 21)
        Me.Button_Cancel.TabIndex = 4
        Me.Button_Cancel.Text = "Cancel"
        '
        'ListBox_LengthUnits
        '
        Me.ListBox_LengthUnits.Items.AddRange(New Object() {"Meters", "Centimeters", "Millimeters", "Feet", "Inches"})
        Me.ListBox_LengthUnits.Location = New System.Drawing.Point(13, 28)
        Me.ListBox_LengthUnits.Name = "ListBox_LengthUnits"
        Me.ListBox_LengthUnits.Size = New System.Drawing.Size(140, 95)
        Me.ListBox_LengthUnits.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 14)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Length && Depth"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 14)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Flow Velocity"
        '
        'ListBox_VelUnits
        '
        Me.ListBox_VelUnits.Items.AddRange(New Object() {"Meters/second", "Feet/second"})
        Me.ListBox_VelUnits.Location = New System.Drawing.Point(13, 144)
        Me.ListBox_VelUnits.Name = "ListBox_VelUnits"
        Me.ListBox_VelUnits.Size = New System.Drawing.Size(140, 43)
        Me.ListBox_VelUnits.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(180, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 14)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Discharge"
        '
        'ListBox_FlowUnits
        '
        Me.ListBox_FlowUnits.Items.AddRange(New Object() {"Cubic meters/second", "Liters/second", "Megaliters/hour (Cubic dekameters/hour)", "Megaliters/day", "Cubic feet/second", "Acre-feet/hour", "Gallons/minute", "Million gallons/day", "Miner's inches (Arizona...) - 40 MI/cfs", "Miner's inches (Idaho...) - 50 MI/cfs", "Miner's inches (Colorado) - 38.4 MI/cfs"})
        Me.ListBox_FlowUnits.Location = New System.Drawing.Point(180, 28)
        Me.ListBox_FlowUnits.Name = "ListBox_FlowUnits"
        Me.ListBox_FlowUnits.Size = New System.Drawing.Size(200, 225)
        Me.ListBox_FlowUnits.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(13, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Temperature"
        '
        'ListBox_TemperatureUnits
        '
        Me.ListBox_TemperatureUnits.Items.AddRange(New Object() {"Celsius", "Fahrenheit"})
        Me.ListBox_TemperatureUnits.Location = New System.Drawing.Point(13, 208)
        Me.ListBox_TemperatureUnits.Name = "ListBox_TemperatureUnits"
        Me.ListBox_TemperatureUnits.Size = New System.Drawing.Size(140, 43)
        Me.ListBox_TemperatureUnits.TabIndex = 13
        '
        'UnitsForm
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(394, 295)
        Me.Controls.Add(Me.ListBox_TemperatureUnits)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ListBox_FlowUnits)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListBox_VelUnits)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.ListBox_LengthUnits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UnitsForm"
        Me.ShowInTaskbar = False
        Me.Text = "Units"
        Me.ResumeLayout(False)

    End Sub

End Class
