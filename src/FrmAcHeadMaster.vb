''' <summary>
''' The ledger head master that FrmPurchase's cmdMaster opens (its source is missing): only what the caller uses.
''' The caller shows it (flag VCustomerform), sets WindowState and runs CmdAdd_Click, which starts a new head:
''' the title shows the next free ledger code of AcHeadMaster (TranCon's database).
''' </summary>
Public Class FrmAcHeadMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdAdd As Button

    Public Sub New()
        CmdAdd = New Button With {.Text = "&Add"} : CmdAdd.SetBounds(5, 5, 90, 26) : Controls.Add(CmdAdd)
        ClientSize = New Size(400, 40)
        Name = "FrmAcHeadMaster" : Text = "ACCOUNT HEAD MASTER"
    End Sub

    Public Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        Using con As New SqlClient.SqlConnection(TranStr)
            con.Open()
            Text = "ACCOUNT HEAD MASTER  New Code " & Val(New SqlClient.SqlCommand("select isnull(max(CusCode),0)+1 from AcHeadMaster", con).ExecuteScalar() & "")
        End Using
    End Sub

    Private Sub FrmAcHeadMaster_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        VCustomerform = False
    End Sub
End Class
