Namespace MoLePo
Partial Class PredForm
    Inherits System.Windows.Forms.Form

End Class
End Namespace
