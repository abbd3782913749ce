Partial Public Class frmGestStrategie
    Inherits System.Windows.Forms.Form

End Class
