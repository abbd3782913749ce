Partial Class bookladder
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblMatched As Label
    Friend WithEvents lblWOM As Label
    Friend WithEvents lbllast As Label
    Friend WithEvents PBoxGrafico As PictureBox
    Friend WithEvents BtnCentraLadder As Button
    Friend WithEvents PanelStake As Panel
    Friend WithEvents RadioButton7 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BtnDelScomm As Button
    Friend WithEvents lblSeVince As Label
    Friend WithEvents BtnCashOut As Button
    Friend WithEvents cmbTitolo As ComboBox
    Friend WithEvents picIntestazione As PictureBox
    Friend WithEvents BtnPuntaATLm1 As Button
    Friend WithEvents BtnAvToLay As Button
    Friend WithEvents BtnAvToBack As Button
    Friend WithEvents BtnBancaATBp1 As Button
    Friend WithEvents lblpostrading As Label
    Friend WithEvents picBook As PictureBox
    Friend WithEvents RadioButton10 As RadioButton
    Friend WithEvents RadioButton9 As RadioButton
    Friend WithEvents RadioButton8 As RadioButton
    Friend WithEvents rbNET As RadioButton
    Friend WithEvents TabGrafico As TabControl
    Friend WithEvents TP_Grafico As TabPage
    Friend WithEvents TP_Trades As TabPage
    Friend WithEvents lvMatched As ListView
    Friend WithEvents CHDATA As ColumnHeader
    Friend WithEvents CHLATO As ColumnHeader
    Friend WithEvents CHSTAKE As ColumnHeader
End Class
