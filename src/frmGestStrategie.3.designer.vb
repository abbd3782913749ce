Partial Class frmGestStrategie
    Inherits System.Windows.Forms.Form

End Class
