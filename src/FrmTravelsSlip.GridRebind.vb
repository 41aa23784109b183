' The rate list and the slip view, unbound and bound again, end the new row Mono kept from the list before (conset.EndNewRow).
Partial Public Class FrmTravelsSlip
    Private Sub Lists_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSearch.DataSourceChanged, DataProduct.DataSourceChanged
        EndNewRow(sender)
    End Sub
End Class
