Public Class select_drive

    ' The chosen row's drive (column 0) goes to frmMain.wbfsDrive; with no row chosen OK does nothing.
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If lv1.SelectedItems.Count = 0 Then Exit Sub
        frmMain.wbfsDrive = lv1.SelectedItems(0).Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
