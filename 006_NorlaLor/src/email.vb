Public Class email
    Inherits System.Windows.Forms.Form

End Class
