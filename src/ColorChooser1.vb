''' <summary>
''' Picks a colour by its red, green and blue parts, with a preview. Color holds the colour shown
''' at the start and, after OK, the one picked.
''' </summary>
Public Class ColorChooser1

    Public Property Color() As Color
        Get
            Return pnlPreview.BackColor
        End Get
        Set(ByVal value As Color)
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
