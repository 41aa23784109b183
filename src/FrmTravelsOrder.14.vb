' Issue 23: the rate list, bound again, ends the new row Mono kept from the list before (conset.EndNewRow).
Partial Public Class FrmTravelsOrder
    Private Sub DataSearch_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataSearch.DataBindingComplete
        EndNewRow(sender)
    End Sub
End Class
