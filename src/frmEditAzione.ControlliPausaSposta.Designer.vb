Partial Class frmEditAzione
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbApriSoloGriglia As RadioButton
    Friend WithEvents rbApriSoloLadder As RadioButton
    Friend WithEvents Label28 As Label
    Friend WithEvents NUD_Pausa As NumericUpDown
    Friend WithEvents lblPausaRegola As Label
    Friend WithEvents lblsecondipausa As Label
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents rbSpostaDaQuota As RadioButton
    Friend WithEvents rbSpostaDaTag As RadioButton
    Friend WithEvents lblpercCO As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents NUD_percCO As NumericUpDown
End Class
