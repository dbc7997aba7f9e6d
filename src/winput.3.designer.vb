Partial Class winput
    Inherits System.Windows.Forms.Form

End Class
