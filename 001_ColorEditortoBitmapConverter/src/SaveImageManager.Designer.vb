<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveImageManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.gbxSaveAs = New System.Windows.Forms.GroupBox
        Me.nudPlaces = New System.Windows.Forms.NumericUpDown
        Me.btnSaveFilesBRANEDOR = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtEndNumber = New System.Windows.Forms.TextBox
        Me.btnSaveBitmaps = New System.Windows.Forms.Button
        Me.txtFileNameIdentifier = New System.Windows.Forms.TextBox
        Me.txtStartNumber = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbxDirectory = New System.Windows.Forms.ComboBox
        Me.ttSaveAs = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbxSaveAs.SuspendLayout()
        CType(Me.nudPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxSaveAs
        '
        Me.gbxSaveAs.Controls.Add(Me.nudPlaces)
        Me.gbxSaveAs.Controls.Add(Me.btnSaveFilesBRANEDOR)
        Me.gbxSaveAs.Controls.Add(Me.Label4)
        Me.gbxSaveAs.Controls.Add(Me.txtEndNumber)
        Me.gbxSaveAs.Controls.Add(Me.btnSaveBitmaps)
        Me.gbxSaveAs.Controls.Add(Me.txtFileNameIdentifier)
        Me.gbxSaveAs.Controls.Add(Me.txtStartNumber)
        Me.gbxSaveAs.Controls.Add(Me.Label3)
        Me.gbxSaveAs.Controls.Add(Me.Label2)
        Me.gbxSaveAs.Controls.Add(Me.Label1)
        Me.gbxSaveAs.Controls.Add(Me.cbxDirectory)
        Me.gbxSaveAs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxSaveAs.Location = New System.Drawing.Point(0, 0)
        Me.gbxSaveAs.Name = "gbxSaveAs"
        Me.gbxSaveAs.Size = New System.Drawing.Size(343, 150)
        Me.gbxSaveAs.TabIndex = 0
        Me.gbxSaveAs.TabStop = False
        Me.gbxSaveAs.Text = "Save As Information"
        '
        'nudPlaces
        '
        Me.nudPlaces.Location = New System.Drawing.Point(162, 65)
        Me.nudPlaces.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudPlaces.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPlaces.Name = "nudPlaces"
        Me.nudPlaces.Size = New System.Drawing.Size(19, 20)
        Me.nudPlaces.TabIndex = 67
        Me.nudPlaces.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnSaveFilesBRANEDOR
        '
        Me.btnSaveFilesBRANEDOR.BackColor = System.Drawing.Color.Transparent
        Me.btnSaveFilesBRANEDOR.Location = New System.Drawing.Point(185, 119)
        Me.btnSaveFilesBRANEDOR.Name = "btnSaveFilesBRANEDOR"
        Me.btnSaveFilesBRANEDOR.Size = New System.Drawing.Size(151, 24)
        Me.btnSaveFilesBRANEDOR.TabIndex = 4
        Me.btnSaveFilesBRANEDOR.Text = "Save Files with .branedor"
        Me.btnSaveFilesBRANEDOR.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "End Number:"
        '
        'txtEndNumber
        '
        Me.txtEndNumber.Location = New System.Drawing.Point(276, 65)
        Me.txtEndNumber.MaxLength = 5
        Me.txtEndNumber.Name = "txtEndNumber"
        Me.txtEndNumber.ReadOnly = True
        Me.txtEndNumber.Size = New System.Drawing.Size(60, 20)
        Me.txtEndNumber.TabIndex = 5
        Me.txtEndNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSaveBitmaps
        '
        Me.btnSaveBitmaps.BackColor = System.Drawing.Color.Transparent
        Me.btnSaveBitmaps.Location = New System.Drawing.Point(6, 119)
        Me.btnSaveBitmaps.Name = "btnSaveBitmaps"
        Me.btnSaveBitmaps.Size = New System.Drawing.Size(151, 24)
        Me.btnSaveBitmaps.TabIndex = 3
        Me.btnSaveBitmaps.Text = "Save Images to Bitmaps"
        Me.btnSaveBitmaps.UseVisualStyleBackColor = False
        '
        'txtFileNameIdentifier
        '
        Me.txtFileNameIdentifier.Location = New System.Drawing.Point(130, 93)
        Me.txtFileNameIdentifier.Name = "txtFileNameIdentifier"
        Me.txtFileNameIdentifier.Size = New System.Drawing.Size(206, 20)
        Me.txtFileNameIdentifier.TabIndex = 2
        '
        'txtStartNumber
        '
        Me.txtStartNumber.Location = New System.Drawing.Point(102, 65)
        Me.txtStartNumber.MaxLength = 5
        Me.txtStartNumber.Name = "txtStartNumber"
        Me.txtStartNumber.Size = New System.Drawing.Size(60, 20)
        Me.txtStartNumber.TabIndex = 1
        Me.txtStartNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "File Name Identifier:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Start Number:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Directory:"
        '
        'cbxDirectory
        '
        Me.cbxDirectory.FormattingEnabled = True
        Me.cbxDirectory.Location = New System.Drawing.Point(6, 33)
        Me.cbxDirectory.Name = "cbxDirectory"
        Me.cbxDirectory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbxDirectory.Size = New System.Drawing.Size(330, 21)
        Me.cbxDirectory.TabIndex = 0
        '
        'SaveImageManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbxSaveAs)
        Me.Name = "SaveImageManager"
        Me.Size = New System.Drawing.Size(343, 150)
        Me.gbxSaveAs.ResumeLayout(False)
        Me.gbxSaveAs.PerformLayout()
        CType(Me.nudPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbxSaveAs As System.Windows.Forms.GroupBox
    Friend WithEvents txtFileNameIdentifier As System.Windows.Forms.TextBox
    Friend WithEvents txtStartNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxDirectory As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveBitmaps As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEndNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveFilesBRANEDOR As System.Windows.Forms.Button
    Friend WithEvents ttSaveAs As System.Windows.Forms.ToolTip
    Friend WithEvents nudPlaces As System.Windows.Forms.NumericUpDown

End Class
