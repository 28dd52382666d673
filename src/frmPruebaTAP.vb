Partial Public Class frmPruebaTAP
    Inherits System.Windows.Forms.Form

End Class
