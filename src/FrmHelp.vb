''' <summary>
''' Help: shows the topic that HELPCONTENT names, from Help-&lt;topic&gt;.txt in the program folder.
''' </summary>
Public Class FrmHelp
    Inherits Form
    Friend WithEvents TxtHelp As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}

    Public Sub New()
        Controls.Add(TxtHelp)
        ClientSize = New Size(500, 400)
    End Sub

    Private Sub FrmHelp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text = "Help - " & HELPCONTENT
        Dim file As String = IO.Path.Combine(SKCurDir, "Help-" & HELPCONTENT & ".txt")
        TxtHelp.Text = If(IO.File.Exists(file), IO.File.ReadAllText(file), HELPCONTENT)
    End Sub
End Class
