' Declares, within the frmEventi form, an enumeration of three search modes.
Imports SyriRen.ModApiBetfair
Imports SyriRen.mod_RisultatiBT
Imports MimeKit
Imports Newtonsoft.Json
Imports ScottPlot.Renderable

Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take the default values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum modoRicerca
        normale
        hotEvents
        filtro
    End Enum

End Class
