''' <summary>
''' The customer form as FrmTravelsOrder opens it (new customer): only the members its caller uses.
''' The caller manages its open flag VfrmCustomerForm; closing the form clears it.
''' </summary>
Public Class frmCustomerForm
    Inherits Form
    Friend WithEvents CmdAdd As New Button With {.Location = New Point(12, 12), .Text = "&Add"}

    Public Sub New()
        Controls.Add(CmdAdd)
        Text = "Customer"
    End Sub

    Private Sub frmCustomerForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        VfrmCustomerForm = False
    End Sub
End Class
