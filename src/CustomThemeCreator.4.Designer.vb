Partial Class CustomThemeCreator
    Inherits System.Windows.Forms.Form

End Class
