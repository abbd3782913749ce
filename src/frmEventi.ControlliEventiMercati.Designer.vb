Partial Class frmEventi
    Inherits System.Windows.Forms.Form

    Friend WithEvents lvEventi As UIListView
    Friend WithEvents CHPaese As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHEvento As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHopenDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHNumMerc As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblTitoloEventi As System.Windows.Forms.Label
    Friend WithEvents lvMercati As UIListView
    Friend WithEvents MKTCH_Mercato As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents MKTCH_Abbinate As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnCerca As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbIngiocoEntrambi As System.Windows.Forms.RadioButton
    Friend WithEvents rbIngiocoNo As System.Windows.Forms.RadioButton
    Friend WithEvents rbIngiocoSi As System.Windows.Forms.RadioButton
    Friend WithEvents chkMieScommesse As System.Windows.Forms.CheckBox
    Friend WithEvents lbltitolomercati As System.Windows.Forms.Label
    Friend WithEvents MKTCH_Stato As System.Windows.Forms.ColumnHeader
    Friend WithEvents MKTCH_InGioco As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnCancella As System.Windows.Forms.Button
    Friend WithEvents MKTCH_NSel As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Preferiti As System.Windows.Forms.TabPage
    Friend WithEvents lvPreferiti As System.Windows.Forms.ListView
    Friend WithEvents CHPREF_evento As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHPREF_mercato As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnAddPref As System.Windows.Forms.Button
    Friend WithEvents CHPREF_Inizio As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblTitoloPreferiti As System.Windows.Forms.Label
    Friend WithEvents BtnElimina As System.Windows.Forms.Button
    Friend WithEvents BtnRefreshEventi As System.Windows.Forms.Button
    Friend WithEvents lblcompetizione As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tmrUpdateMarkets As System.Windows.Forms.Timer
    Friend WithEvents CHRisultato As ColumnHeader
    Friend WithEvents CHTempoPartita As ColumnHeader
End Class
