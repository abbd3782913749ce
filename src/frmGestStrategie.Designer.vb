<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGestStrategie
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSB_New As ToolStripButton
    Friend WithEvents TSB_Save As ToolStripButton
    Friend WithEvents tree As TreeView
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSB_Open As ToolStripButton
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents TSB_EliminaStrat As ToolStripButton
    Friend WithEvents txtDescrizione As RichTextBox
    Friend WithEvents TSB_NuovaRegola As ToolStripButton
    Friend WithEvents MenuStripNodo As ContextMenuStrip
    Friend WithEvents RinominaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ModificaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_Edit As ToolStripButton
    Friend WithEvents EliminaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_NuovaCondizione As ToolStripButton
    Friend WithEvents TSB_NuovaAzione As ToolStripButton
    Friend WithEvents ClonaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_SalvaConNome As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents SplitContainerTot As SplitContainer
    Friend WithEvents lvfile As ListView
    Friend WithEvents CHNomeStrat As ColumnHeader
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents TSB_SalvaTutte As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSB_ClonaStrat As ToolStripButton
    Friend WithEvents TSS_Nomefile As ToolStripStatusLabel
    Friend WithEvents SplitContainerDescr As SplitContainer
    Friend WithEvents txtdescrizionestrategia As ctlTextBoxSuggerimento
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents CopiaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IncollaRegolaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IncollaAzioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IncollaCondizioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MenuStripStrategie As ContextMenuStrip
    Friend WithEvents NuovaStrategiaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EliminaStrategiaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClonaStrategiaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalvaTutteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalvaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalvaConNomeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RinominaStrategiaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_NuovoNodoCondiz As ToolStripButton
    Friend WithEvents NuovaCondizioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NuovaAzioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NuovoNodoCondizioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSep1 As ToolStripSeparator
    Friend WithEvents IncollaNodoCondizioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_TopMost As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents CollassaNodiRegoleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EspandiTuttiINodiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_NuovoVP As ToolStripButton
    Friend WithEvents NuovoValorePredefinitoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_MoveUP As ToolStripButton
    Friend WithEvents TSB_MoveDown As ToolStripButton
    Friend WithEvents TSB_SeparatoreUpDown As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents NuovaRegolaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreaNuovaCartellaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RinominaCartellaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EliminaCartellaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CHNomeFile As ColumnHeader
    Friend WithEvents chkNomiFiles As CheckBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents StratPredef1_TSMI As ToolStripMenuItem
    Friend WithEvents StratPredef2_TSMI As ToolStripMenuItem
    Friend WithEvents StratPredef3_TSMI As ToolStripMenuItem
    Friend WithEvents StratPredef4_TSMI As ToolStripMenuItem
    Friend WithEvents StratPredef5_TSMI As ToolStripMenuItem
    Friend WithEvents lblProtected As Label
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents RimuoviTutteLeStrategiePredefiniteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TSB_ListaOnOff As ToolStripButton
    Friend WithEvents TestCondizioneTSMI As ToolStripMenuItem
End Class
