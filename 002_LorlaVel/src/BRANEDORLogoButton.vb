' Defines a toolbox button that shows a logo image from the project resources, drawn
' double-buffered and given a fixed size of 157 by 54 pixels when created.
Imports System.Drawing

<ComponentModel.DisplayName("BRANEDORLogoButton")> _
<ComponentModel.Description("A Button with a BRANEDOR Switches Logo on it.")> _
<Drawing.ToolboxBitmap(GetType(BRANEDORLogoButton), "LorlaVelLogo.bmp")> _
<ComponentModel.ToolboxItem(True)> _
Public Class BRANEDORLogoButton

    Inherits Button

    <ComponentModel.Description("Make a new BRANEDORLogoButton.")> _
    Public Sub New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.Image = My.Resources.BRANEDORLogoonWhite
        Me.Width = 157
        Me.Height = 54
    End Sub

End Class
