' Declares part of a Windows Forms form: a component container, a public Boolean flag, and
' WithEvents fields for a status label, a timer, menu and toolbar items, a column header, a
' ctlMarketGrid control and a cl_ricevitoreRIS receiver. Because these fields are WithEvents,
' methods in other parts of the same partial class can handle their events through Handles
' clauses, and assigning a new object to one of these fields moves those handlers to that object.
Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until other code in the class assigns a container to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Nothing here sets it, so it reads False until assigned, and any code holding the form can
    ''' change it.
    ''' </summary>
    Public eratopmost As Boolean

    Friend WithEvents TSL_Simulation As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The timer raises Tick only after it is created and enabled, and WithEvents routes Tick to
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents tmr_totali As System.Windows.Forms.Timer
    Friend WithEvents ApriFinestraMercatoSoloLadderTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InformazioniMercatoTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ApriFinestraMercatoSoloGrigliaTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlinkColonnaVolumiTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CHRaceStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents AggiungiRimuoviMercatoDaPreferitiTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSB_Preferiti As System.Windows.Forms.ToolStripButton
    Friend WithEvents CreaSegnaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSDD_Aggiungi As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AggiungeIMercatiConMieScommesseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiungiIMercatiConSegnaliValidiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MostraSegnaliMercatoTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The five buttons are separate fields, not an array, so code that updates all five must name
    ''' each one.
    ''' </summary>
    Friend WithEvents TSBStrat1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBStrat2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBStrat3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBStrat4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBStrat5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents IPulsantiStrategiaTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtlMarketGrid1 As ctlMarketGrid
    Friend WithEvents TabMercatiTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DutchingTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScommesaMultiplaTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents AnnullaSuMercatiChiusiTSMI As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Gestione del ricevitore dei risultati delle scommesse
    ''' </summary>
    Private WithEvents m_ricevitoreRis As cl_ricevitoreRIS

End Class
