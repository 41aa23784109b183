' Stand-in for the display-resolution changer behind the global resChanger (conset: resChanger As New ResChanger.ResChanger).
' Written from what frmSKSUNMAIN calls: changeRes(width, height), to put the screen back to its size (DispSet) on exit.
' Changing the display's resolution is not this program's business here: the call leaves the display as it is.
Namespace Global.ResChanger

    Public Class ResChanger

        Public Sub changeRes(ByVal Width As Integer, ByVal Height As Integer)
        End Sub

    End Class

End Namespace
