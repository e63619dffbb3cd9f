Public Class mmsgbox

    ' "yes", "no", "yestoall" or "notoall": the button last pressed. The callers clear it.
    Public dlgResult As String

    Public Sub mbox(ByVal text As String, ByVal title As String)
        Label1.Text = text
        Me.Text = title
        ' the form is reused: each prompt opens on Yes, not on the button pressed last
        Me.ActiveControl = Button1
        Me.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dlgResult = "yes"
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        dlgResult = "no"
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        dlgResult = "yestoall"
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        dlgResult = "notoall"
        Me.Close()
    End Sub

End Class
