' Adds to the form one cl_ricevitoreRIS field whose events the form can handle.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in any part of frmMain bind to this field's events, and
    ''' assigning a new object moves those handlers to it.
    ''' </summary>
    Private WithEvents MainRicevitoreRIS As cl_ricevitoreRIS

End Class
