''' <summary>
''' Asks what to do with a file that already exists. SaveImageManager.SaveImages reads the answer
''' from Overwrite.
''' </summary>
<System.ComponentModel.Description("A dialog that asks whether to overwrite files that already exist."), _
 System.ComponentModel.DisplayName("OverwriteForm")> _
Public Class OverwriteForm

    Private _Overwrite As Integer = 0
    ''' <summary>
    ''' 0 Cancel, 1 Overwrite All, 2 Save To Missing Only, 3 Save Alternate, 4 Continue. Closing
    ''' the window without a button answers Cancel.
    ''' </summary>
    Public ReadOnly Property Overwrite() As Integer
        Get
            Return _Overwrite
        End Get
    End Property

    Public Sub New(ByVal Message As String, ByVal Caption As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = Caption
        lblMessage.Text = Message
    End Sub

    ''' <summary>
    ''' Each button's Tag holds its answer.
    ''' </summary>
    Private Sub Answer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnOverwriteAll.Click, btnSaveMissingOnly.Click, btnSaveAlternate.Click, btnContinue.Click
        _Overwrite = CInt(CType(sender, Button).Tag)
        Me.Close()
    End Sub

End Class
