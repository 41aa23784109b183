''' <summary>
''' The operators in Operator: name, code, level and state.
''' </summary>
Public Class frmOperator
    Inherits Form
    ''' <summary>
    ''' A read-only grid that fills the form and has no new-row line, so the operator list can be
    ''' viewed but not edited.
    ''' </summary>
    Friend WithEvents DataOperator As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

    Public Sub New()
        Controls.Add(DataOperator)
        ClientSize = New Size(600, 400) : Text = "Operators"
    End Sub

    Private Sub frmOperator_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim table As New DataTable
        ' DataTable.Load reads every row from the reader into the table, sorted by name, and the
        ' grid then shows that table.
        table.Load(SKDATA("select OperName,Oper_Code,OperLevel,Active,Retd,Lok from Operator order by OperName", MainCon))
        DataOperator.DataSource = table
    End Sub
End Class
