' Lets the user pick a production manager and a helper for a vehicle transaction by keyboard.
' Pressing F1 in either combo refills it from the Operator table, keeping only operator codes
' listed in a parameter text and only active staff in the default branch, then sends F4 so the
' list opens. Enter moves focus on to the supervisor or vehicle field. Escape in the helper combo
' works out the hours from the start and end boxes. The Leave handlers call BackColorSk with 0,
' and the helper's Enter handler calls it with 1.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    Private Sub CboManager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboManager.KeyDown
        Dim RepName As String
        If e.KeyCode = Keys.Enter Then
            CboSuperVisor.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The parameter text is pasted straight into an IN list, so it must already be a
            ' comma-separated list of codes.
            RepName = Trim(SKPARAMCONTROL("PRODUCTIONMANAGER", "ParamText"))
            ' The fallback literal keeps the IN list from being empty, because an empty IN () is
            ' invalid SQL.
            If Trim(RepName) = "" Then RepName = "999999.999"

            ' Val turns DefaultBranch into a number, so a non-numeric branch becomes 0. The
            ' sub-select keeps only operators whose department row has no EndDate.
            conset.FillComboBox1(CboManager, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_Code in(" & RepName & ") and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ") " & _
                       " and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "NONE")


            ' Sends F4 to open the dropdown of the refilled combo.
            SendKeys.Send("{F4}")


        End If
    End Sub

    Private Sub CboManager_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboManager.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHelper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHelper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboHelper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHelper.KeyDown
        Dim RepName As String
        If e.KeyCode = Keys.Enter Then
            CboVehicle.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' Runs the same query as the manager combo, but uses the PRODUCTIONHELPER parameter.
            RepName = Trim(SKPARAMCONTROL("PRODUCTIONHELPER", "ParamText"))
            If Trim(RepName) = "" Then RepName = "999999.999"
            conset.FillComboBox1(CboHelper, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_Code in(" & RepName & ") and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ") " & _
                       " and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "NONE")
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then

            ' Escape checks that the end hours are nonzero and not before the start. For example,
            ' start 8 and end 17.5 give 9.50.
            If Val(TxtEndHrs.Text) = 0 Then MsgBox("Invalid End Hours") : Exit Sub
            If Val(TxtEndHrs.Text) < Val(TxtStartHrs.Text) Then MsgBox("Invalid Hours") : Exit Sub

            TxtHrs.Text = Format(Val(TxtEndHrs.Text) - Val(TxtStartHrs.Text), "0.00")
            ' This check runs after TxtHrs has been written, so a difference over 24 stays shown
            ' while focus stays put.
            If Val(TxtHrs.Text) > 24 Then MsgBox("Invalid Hours") : Exit Sub
            TxtRemark1.Focus()

        End If
    End Sub

    Private Sub CboHelper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHelper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LblSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TxtTrips_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrips.Leave

        BackColorSk(sender, 0)

    End Sub

End Class
