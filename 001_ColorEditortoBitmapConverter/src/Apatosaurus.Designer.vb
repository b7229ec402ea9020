<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Apatosaurus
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

    'NOTE: The following procedure is required by the Windows Form Designer.
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Apatosaurus))
        Me.btnImport = New System.Windows.Forms.Button()
        Me.SptConTop = New System.Windows.Forms.SplitContainer()
        Me.lblActualImageSize = New System.Windows.Forms.Label()
        Me.pbxLogo = New System.Windows.Forms.PictureBox()
        Me.pbxSingle = New System.Windows.Forms.PictureBox()
        Me.SptConBottom = New System.Windows.Forms.SplitContainer()
        Me.gbxButtons = New System.Windows.Forms.GroupBox()
        Me.btnSaveBitmap = New System.Windows.Forms.Button()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TheBigPicture = New ColorEditortoBitmapConverter.BigPicture()
        Me.SIManager = New ColorEditortoBitmapConverter.SaveImageManager()
        Me.CEImageLoader = New ColorEditortoBitmapConverter.ColorEditorImageLoader()
        Me.SptConTop.Panel1.SuspendLayout()
        Me.SptConTop.Panel2.SuspendLayout()
        Me.SptConTop.SuspendLayout()
        CType(Me.pbxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxSingle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SptConBottom.Panel1.SuspendLayout()
        Me.SptConBottom.Panel2.SuspendLayout()
        Me.SptConBottom.SuspendLayout()
        Me.gbxButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImport
        '
        Me.btnImport.BackColor = System.Drawing.Color.Transparent
        Me.btnImport.Location = New System.Drawing.Point(6, 14)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(151, 24)
        Me.btnImport.TabIndex = 0
        Me.btnImport.Text = "Import IS Color Editor Images"
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'SptConTop
        '
        Me.SptConTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SptConTop.IsSplitterFixed = True
        Me.SptConTop.Location = New System.Drawing.Point(0, 0)
        Me.SptConTop.Name = "SptConTop"
        Me.SptConTop.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SptConTop.Panel1
        '
        Me.SptConTop.Panel1.Controls.Add(Me.lblVersion)
        Me.SptConTop.Panel1.Controls.Add(Me.Label1)
        Me.SptConTop.Panel1.Controls.Add(Me.lblActualImageSize)
        Me.SptConTop.Panel1.Controls.Add(Me.pbxLogo)
        Me.SptConTop.Panel1.Controls.Add(Me.TheBigPicture)
        Me.SptConTop.Panel1.Controls.Add(Me.pbxSingle)
        '
        'SptConTop.Panel2
        '
        Me.SptConTop.Panel2.Controls.Add(Me.SptConBottom)
        Me.SptConTop.Panel2MinSize = 0
        Me.SptConTop.Size = New System.Drawing.Size(859, 682)
        Me.SptConTop.SplitterDistance = 448
        Me.SptConTop.TabIndex = 61
        Me.SptConTop.TabStop = False
        '
        'lblActualImageSize
        '
        Me.lblActualImageSize.Location = New System.Drawing.Point(678, 176)
        Me.lblActualImageSize.Name = "lblActualImageSize"
        Me.lblActualImageSize.Size = New System.Drawing.Size(95, 13)
        Me.lblActualImageSize.TabIndex = 64
        Me.lblActualImageSize.Text = "Actual Pixel Size:"
        '
        'pbxLogo
        '
        Me.pbxLogo.Image = CType(resources.GetObject("pbxLogo.Image"), System.Drawing.Image)
        Me.pbxLogo.Location = New System.Drawing.Point(665, 12)
        Me.pbxLogo.Name = "pbxLogo"
        Me.pbxLogo.Size = New System.Drawing.Size(120, 50)
        Me.pbxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxLogo.TabIndex = 1
        Me.pbxLogo.TabStop = False
        '
        'pbxSingle
        '
        Me.pbxSingle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbxSingle.Location = New System.Drawing.Point(677, 192)
        Me.pbxSingle.Name = "pbxSingle"
        Me.pbxSingle.Size = New System.Drawing.Size(96, 64)
        Me.pbxSingle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxSingle.TabIndex = 44
        Me.pbxSingle.TabStop = False
        Me.ttMain.SetToolTip(Me.pbxSingle, "One to one pixel image")
        '
        'SptConBottom
        '
        Me.SptConBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SptConBottom.IsSplitterFixed = True
        Me.SptConBottom.Location = New System.Drawing.Point(0, 0)
        Me.SptConBottom.Name = "SptConBottom"
        '
        'SptConBottom.Panel1
        '
        Me.SptConBottom.Panel1.Controls.Add(Me.SIManager)
        Me.SptConBottom.Panel1.Controls.Add(Me.Label3)
        Me.SptConBottom.Panel1.Controls.Add(Me.gbxButtons)
        Me.SptConBottom.Panel1.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        '
        'SptConBottom.Panel2
        '
        Me.SptConBottom.Panel2.Controls.Add(Me.CEImageLoader)
        Me.SptConBottom.Panel2.Controls.Add(Me.Label2)
        Me.SptConBottom.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.SptConBottom.Size = New System.Drawing.Size(859, 230)
        Me.SptConBottom.SplitterDistance = 403
        Me.SptConBottom.TabIndex = 60
        Me.SptConBottom.TabStop = False
        '
        'gbxButtons
        '
        Me.gbxButtons.Controls.Add(Me.btnSaveBitmap)
        Me.gbxButtons.Controls.Add(Me.btnImport)
        Me.gbxButtons.Location = New System.Drawing.Point(30, 13)
        Me.gbxButtons.Name = "gbxButtons"
        Me.gbxButtons.Size = New System.Drawing.Size(343, 48)
        Me.gbxButtons.TabIndex = 62
        Me.gbxButtons.TabStop = False
        '
        'btnSaveBitmap
        '
        Me.btnSaveBitmap.BackColor = System.Drawing.Color.Transparent
        Me.btnSaveBitmap.Location = New System.Drawing.Point(186, 14)
        Me.btnSaveBitmap.Name = "btnSaveBitmap"
        Me.btnSaveBitmap.Size = New System.Drawing.Size(151, 24)
        Me.btnSaveBitmap.TabIndex = 1
        Me.btnSaveBitmap.Text = "Save Image to Bitmap"
        Me.btnSaveBitmap.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(647, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 13)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Color Editor to Bitmap Converter"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(647, 99)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(48, 13)
        Me.lblVersion.TabIndex = 66
        Me.lblVersion.Tag = "Version: "
        Me.lblVersion.Text = "Version: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Image List"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 13)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "Load and Save Interface"
        '
        'TheBigPicture
        '
        Me.TheBigPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TheBigPicture.Image = Nothing
        Me.TheBigPicture.Location = New System.Drawing.Point(12, 12)
        Me.TheBigPicture.Name = "TheBigPicture"
        Me.TheBigPicture.Padding = New System.Windows.Forms.Padding(2)
        Me.TheBigPicture.Size = New System.Drawing.Size(581, 425)
        Me.TheBigPicture.TabIndex = 52
        '
        'SIManager
        '
        Me.SIManager.DirectoryPath = Nothing
        Me.SIManager.Location = New System.Drawing.Point(30, 67)
        Me.SIManager.Name = "SIManager"
        Me.SIManager.Size = New System.Drawing.Size(343, 150)
        Me.SIManager.SwitchType = 0
        Me.SIManager.TabIndex = 2
        '
        'CEImageLoader
        '
        Me.CEImageLoader.BackColor = System.Drawing.Color.Transparent
        Me.CEImageLoader.DirectoryPath = Nothing
        Me.CEImageLoader.Location = New System.Drawing.Point(53, 18)
        Me.CEImageLoader.LockControls = True
        Me.CEImageLoader.Name = "CEImageLoader"
        Me.CEImageLoader.Size = New System.Drawing.Size(346, 199)
        Me.CEImageLoader.SwitchType = 0
        Me.CEImageLoader.TabIndex = 51
        '
        'Apatosaurus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(859, 682)
        Me.Controls.Add(Me.SptConTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Apatosaurus"
        Me.Text = "Color Editor to Bitmap Converter"
        Me.SptConTop.Panel1.ResumeLayout(False)
        Me.SptConTop.Panel1.PerformLayout()
        Me.SptConTop.Panel2.ResumeLayout(False)
        Me.SptConTop.ResumeLayout(False)
        CType(Me.pbxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxSingle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SptConBottom.Panel1.ResumeLayout(False)
        Me.SptConBottom.Panel1.PerformLayout()
        Me.SptConBottom.Panel2.ResumeLayout(False)
        Me.SptConBottom.Panel2.PerformLayout()
        Me.SptConBottom.ResumeLayout(False)
        Me.gbxButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents CEImageLoader As ColorEditorImageLoader
    Friend WithEvents pbxSingle As System.Windows.Forms.PictureBox
    Friend WithEvents SptConTop As System.Windows.Forms.SplitContainer
    Friend WithEvents SptConBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents pbxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnSaveBitmap As System.Windows.Forms.Button
    Friend WithEvents TheBigPicture As ColorEditortoBitmapConverter.BigPicture
    Friend WithEvents gbxButtons As System.Windows.Forms.GroupBox
    Friend WithEvents SIManager As SaveImageManager
    Friend WithEvents lblActualImageSize As System.Windows.Forms.Label
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
