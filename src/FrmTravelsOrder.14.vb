' Issue 23: the rate list and the bookings view, bound again, end the new row Mono kept from the list before (conset.EndNewRow).
Partial Public Class FrmTravelsOrder
    Private Sub Lists_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataSearch.DataBindingComplete, DataProduct.DataBindingComplete
        EndNewRow(sender)
    End Sub
End Class
