''' <summary>
''' Picks a colour by its red, green and blue parts, with a preview. Color holds the colour shown
''' at the start, the one picked after OK, and the start colour again after Cancel.
''' </summary>
Public Class ColorChooser1

    Private startColor As Color

    Public Property Color() As Color
        Get
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then Return startColor
            Return pnlPreview.BackColor
        End Get
        Set(ByVal value As Color)
            startColor = value
            nudRed.Value = value.R
            nudGreen.Value = value.G
            nudBlue.Value = value.B
            pnlPreview.BackColor = value
        End Set
    End Property

    Private Sub nud_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRed.ValueChanged, nudGreen.ValueChanged, nudBlue.ValueChanged
        pnlPreview.BackColor = System.Drawing.Color.FromArgb(CInt(nudRed.Value), CInt(nudGreen.Value), CInt(nudBlue.Value))
    End Sub

End Class
