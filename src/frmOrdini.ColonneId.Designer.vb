Partial Class frmOrdini
    Inherits System.Windows.Forms.Form


    Private WithEvents CH_id As System.Windows.Forms.ColumnHeader
    Private WithEvents CHBetID As ColumnHeader


End Class
