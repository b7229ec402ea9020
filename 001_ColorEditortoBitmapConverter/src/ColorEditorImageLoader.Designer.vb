Partial Class ColorEditorImageLoader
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
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lsvImageFiles = New System.Windows.Forms.ListView
        Me.tsEdit = New System.Windows.Forms.ToolStrip
        Me.tsbtnRemoveAll = New System.Windows.Forms.ToolStripButton
        Me.tsbtnRemoveLast = New System.Windows.Forms.ToolStripButton
        Me.tsbtnRemoveFirst = New System.Windows.Forms.ToolStripButton
        Me.ttImageLoader = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.tsEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(3, 3)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(416, 20)
        Me.txtFolder.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lsvImageFiles)
        Me.Panel1.Controls.Add(Me.tsEdit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(346, 199)
        Me.Panel1.TabIndex = 17
        '
        'lsvImageFiles
        '
        Me.lsvImageFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvImageFiles.FullRowSelect = True
        Me.lsvImageFiles.GridLines = True
        Me.lsvImageFiles.Location = New System.Drawing.Point(0, 0)
        Me.lsvImageFiles.MultiSelect = False
        Me.lsvImageFiles.Name = "lsvImageFiles"
        Me.lsvImageFiles.Size = New System.Drawing.Size(346, 174)
        Me.lsvImageFiles.TabIndex = 20
        Me.lsvImageFiles.UseCompatibleStateImageBehavior = False
        Me.lsvImageFiles.View = System.Windows.Forms.View.Details
        '
        'tsEdit
        '
        Me.tsEdit.BackColor = System.Drawing.Color.Transparent
        Me.tsEdit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnRemoveAll, Me.tsbtnRemoveLast, Me.tsbtnRemoveFirst})
        Me.tsEdit.Location = New System.Drawing.Point(0, 174)
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsEdit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tsEdit.Size = New System.Drawing.Size(346, 25)
        Me.tsEdit.TabIndex = 19
        '
        'tsbtnRemoveAll
        '
        Me.tsbtnRemoveAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRemoveAll.Image = My.Resources.Resources.RemoveAll
        Me.tsbtnRemoveAll.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbtnRemoveAll.Name = "tsbtnRemoveAll"
        Me.tsbtnRemoveAll.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRemoveAll.ToolTipText = "Clear all files"
        '
        'tsbtnRemoveLast
        '
        Me.tsbtnRemoveLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRemoveLast.Image = My.Resources.Resources.RemoveLast
        Me.tsbtnRemoveLast.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbtnRemoveLast.Name = "tsbtnRemoveLast"
        Me.tsbtnRemoveLast.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRemoveLast.ToolTipText = "Remove last file"
        '
        'tsbtnRemoveFirst
        '
        Me.tsbtnRemoveFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRemoveFirst.Image = My.Resources.Resources.RemoveFirst
        Me.tsbtnRemoveFirst.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbtnRemoveFirst.Name = "tsbtnRemoveFirst"
        Me.tsbtnRemoveFirst.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRemoveFirst.ToolTipText = "Remove first file"
        '
        'ColorEditorImageLoader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtFolder)
        Me.Name = "ColorEditorImageLoader"
        Me.Size = New System.Drawing.Size(346, 199)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tsEdit.ResumeLayout(False)
        Me.tsEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lsvImageFiles As System.Windows.Forms.ListView
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnRemoveAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRemoveLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRemoveFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents ttImageLoader As System.Windows.Forms.ToolTip

End Class
