<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OverwriteForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOverwriteAll = New System.Windows.Forms.Button()
        Me.btnSaveMissingOnly = New System.Windows.Forms.Button()
        Me.btnSaveAlternate = New System.Windows.Forms.Button()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(504, 56)
        Me.lblMessage.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(12, 78)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Tag = "0"
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOverwriteAll
        '
        Me.btnOverwriteAll.Location = New System.Drawing.Point(93, 78)
        Me.btnOverwriteAll.Name = "btnOverwriteAll"
        Me.btnOverwriteAll.Size = New System.Drawing.Size(95, 23)
        Me.btnOverwriteAll.TabIndex = 2
        Me.btnOverwriteAll.Tag = "1"
        Me.btnOverwriteAll.Text = "Overwrite All"
        Me.btnOverwriteAll.UseVisualStyleBackColor = True
        '
        'btnSaveMissingOnly
        '
        Me.btnSaveMissingOnly.Location = New System.Drawing.Point(194, 78)
        Me.btnSaveMissingOnly.Name = "btnSaveMissingOnly"
        Me.btnSaveMissingOnly.Size = New System.Drawing.Size(135, 23)
        Me.btnSaveMissingOnly.TabIndex = 3
        Me.btnSaveMissingOnly.Tag = "2"
        Me.btnSaveMissingOnly.Text = "Save To Missing Only"
        Me.btnSaveMissingOnly.UseVisualStyleBackColor = True
        '
        'btnSaveAlternate
        '
        Me.btnSaveAlternate.Location = New System.Drawing.Point(335, 78)
        Me.btnSaveAlternate.Name = "btnSaveAlternate"
        Me.btnSaveAlternate.Size = New System.Drawing.Size(100, 23)
        Me.btnSaveAlternate.TabIndex = 4
        Me.btnSaveAlternate.Tag = "3"
        Me.btnSaveAlternate.Text = "Save Alternate"
        Me.btnSaveAlternate.UseVisualStyleBackColor = True
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(441, 78)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 5
        Me.btnContinue.Tag = "4"
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'OverwriteForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(528, 113)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOverwriteAll)
        Me.Controls.Add(Me.btnSaveMissingOnly)
        Me.Controls.Add(Me.btnSaveAlternate)
        Me.Controls.Add(Me.btnContinue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OverwriteForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOverwriteAll As System.Windows.Forms.Button
    Friend WithEvents btnSaveMissingOnly As System.Windows.Forms.Button
    Friend WithEvents btnSaveAlternate As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button

End Class
