<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BigPicture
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
        Me.cbxGrid = New System.Windows.Forms.CheckBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.pbxBig = New System.Windows.Forms.PictureBox
        Me.ttBigPicture = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.pbxBig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxGrid
        '
        Me.cbxGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxGrid.AutoSize = True
        Me.cbxGrid.Location = New System.Drawing.Point(529, 3)
        Me.cbxGrid.Name = "cbxGrid"
        Me.cbxGrid.Size = New System.Drawing.Size(45, 17)
        Me.cbxGrid.TabIndex = 0
        Me.cbxGrid.Text = "Grid"
        Me.cbxGrid.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(2, 2)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pbxBig)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxGrid)
        Me.SplitContainer1.Panel2MinSize = 23
        Me.SplitContainer1.Size = New System.Drawing.Size(577, 412)
        Me.SplitContainer1.SplitterDistance = 385
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 51
        '
        'pbxBig
        '
        Me.pbxBig.Location = New System.Drawing.Point(0, 0)
        Me.pbxBig.Name = "pbxBig"
        Me.pbxBig.Padding = New System.Windows.Forms.Padding(1)
        Me.pbxBig.Size = New System.Drawing.Size(576, 384)
        Me.pbxBig.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxBig.TabIndex = 49
        Me.pbxBig.TabStop = False
        '
        'BigPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "BigPicture"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(581, 416)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.pbxBig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbxBig As System.Windows.Forms.PictureBox
    Friend WithEvents cbxGrid As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ttBigPicture As System.Windows.Forms.ToolTip

End Class
