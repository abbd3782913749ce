' Supplies the default keyboard shortcuts and keeps the option set's shortcut list in step with
' them. getShortCutDefault turns a tag into a new shortcut object with its modifier flags, key,
' localized description and menu-item flag. Shortcuts_SetToDefault swaps chosen entries of an
' option set for those defaults. ShortCuts_CreateMissing adds a bare entry for each tag in
' shortcuttags that BTOptions lacks, then resets only those entries to their defaults.
' setShortCutToTSMI puts a shortcut on a menu item; if the item rejects the key combination, it
' turns the shortcut off and warns the user.
Option Strict Off
Option Explicit On
Partial Public Module modOpzioni


    ''' <summary>
    ''' Builds a new shortcut object on every call, so callers can change the result without
    ''' touching any other entry. An unknown tag matches no Case, and there is no Case Else. The
    ''' object then comes back with only its tag set and every other field at its type default.
    ''' </summary>
    Public Function getShortCutDefault(ByVal tag As String) As clOPT_ShortCut
        ' The tag is set before the Select so the returned object always carries the requested
        ' tag, even for an unknown one. Shortcuts_SetToDefault depends on this, because it adds
        ' whatever comes back in place of the removed entry.
        Dim sc As New clOPT_ShortCut With {.tag = tag}
        With sc
            Select Case .tag
                ' Each Main_ case sets menuitem to True. The Mkt_ and QP_ cases further down never
                ' assign it, so it keeps its default there.
                Case "Main_Login"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.L
                    .description = My.Resources.RisorseBT.SC_Main_Login
                    .menuitem = True
                Case "Main_Bankroll"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.F
                    .description = My.Resources.RisorseBT.SC_Main_Bankroll
                    .menuitem = True
                Case "Main_BankrollChart"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.G
                    .description = My.Resources.RisorseBT.SC_Main_BankrollChart
                    .menuitem = True
                Case "Main_Logout"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.D
                    .description = My.Resources.RisorseBT.SC_Main_Logout
                    .menuitem = True
                Case "Main_SimulationMode"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F8
                    .description = My.Resources.RisorseBT.SC_Main_SimulationMode
                    .menuitem = True
                Case "Main_StrategiesOutput"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.W
                    .description = My.Resources.RisorseBT.SC_Main_StrategiesOutput
                    .menuitem = True
                Case "Main_Options"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.O
                    .description = My.Resources.RisorseBT.SC_Main_Options
                    .menuitem = True
                ' Several defaults share the M key and differ only in modifiers. Main_Monitor is
                ' Alt+M, Main_MonitorDetails is Ctrl+M, Main_MarketProcessors is Alt+Shift+M and
                ' Main_MM is Ctrl+Shift+M. Changing a modifier here can make two of them equal.
                Case "Main_Monitor"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.M
                    .description = My.Resources.RisorseBT.SC_Main_Monitor
                    .menuitem = True
                Case "Main_MonitorDetails"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.M
                    .description = My.Resources.RisorseBT.SC_Main_MonitorDetails
                    .menuitem = True
                Case "Main_BetsStatus"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.B
                    .description = My.Resources.RisorseBT.SC_Main_BetsStatus
                    .menuitem = True
                Case "Main_MarketProcessors"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = True
                    .key_alt = True
                    .key_ = Keys.M
                    .description = My.Resources.RisorseBT.SC_Main_MarketProcessors
                    .menuitem = True
                Case "Main_Delete_All_Orders"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = True
                    .key_alt = False
                    ' Uses Keys.Cancel with Ctrl+Shift. This is not Keys.Delete, which the
                    ' market-level cancel shortcuts below use.
                    .key_ = Keys.Cancel
                    .description = My.Resources.RisorseBT.SC_Main_Delete_All_Orders
                    .menuitem = True
                Case "Main_Chats"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.C
                    .description = My.Resources.RisorseBT.SC_Main_Chats
                    .menuitem = True
                Case "Main_Automation"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.S
                    .description = My.Resources.RisorseBT.SC_Main_Automation
                    .menuitem = True
                Case "Main_ClosedEvents"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = True
                    .key_ = Keys.R
                    .description = My.Resources.RisorseBT.SC_Main_ClosedEvents
                    .menuitem = True
                Case "Main_MarketFilter"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F3
                    .description = My.Resources.RisorseBT.SC_Main_MarketFilter
                    .menuitem = True
                Case "Main_TT"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.T
                    .description = My.Resources.RisorseBT.SC_Main_TT
                    .menuitem = True
                Case "Main_Favourites"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F2
                    .description = My.Resources.RisorseBT.SC_Main_Favourites
                    .menuitem = True
                Case "Main_MM"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.M
                    .description = My.Resources.RisorseBT.SC_Main_MM
                    .menuitem = True
                Case "Main_MyMarkets"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F12
                    .description = My.Resources.RisorseBT.SC_Main_MyMarkets
                    .menuitem = True
                Case "Main_Stat_Betfair"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.S
                    .description = My.Resources.RisorseBT.SC_Main_Stat_Betfair
                    .menuitem = True
                Case "Main_Stored_Values"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F7
                    .description = My.Resources.RisorseBT.SC_Main_Stored_Values
                    .menuitem = True
                Case "Main_Calculator"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F10
                    .description = My.Resources.RisorseBT.SC_Main_Calculator
                    .menuitem = True
                Case "Main_Signals"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F11
                    .description = My.Resources.RisorseBT.SC_Main_Signals
                    .menuitem = True
                Case "Main_DisableAllSounds"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.H
                    .description = My.Resources.RisorseBT.SC_Main_DisableAllSounds
                    .menuitem = True
                Case "Main_Help"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F1
                    ' Only this description is a format string. GLOB_APPNAME is inserted into its
                    ' placeholder, so the resource text must keep a {0} slot, or Format will throw
                    ' or drop the name.
                    .description = String.Format(My.Resources.RisorseBT.SC_Main_Help, GLOB_APPNAME)
                    .menuitem = True
                ' From here on come the market-window shortcuts (Mkt_) plus one QP_ entry. Some
                ' reuse combinations from the Main_ group. For example, Mkt_Chart is Ctrl+H like
                ' Main_DisableAllSounds, Mkt_Detach is F11 like Main_Signals, and Mkt_SaveLog is
                ' Ctrl+S like Main_Stat_Betfair.
                Case "Mkt_AddMarketToMonitor"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    ' Keys.Add is the numeric-keypad plus key. Ctrl+Add adds the market to the
                    ' monitor, Shift+Add adds it to favourites, and QP_RemoveMarketFav pairs with
                    ' the latter as Shift+Subtract (keypad minus).
                    .key_ = Keys.Add
                    .description = My.Resources.RisorseBT.SC_Mkt_AddMarketToMonitor
                Case "Mkt_AddMarketToFav"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.Add
                    .description = My.Resources.RisorseBT.SC_Mkt_AddMarketToFav
                Case "QP_RemoveMarketFav"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.Subtract
                    .description = My.Resources.RisorseBT.SC_QP_RemoveMarketFav
                Case "Mkt_BackDutching"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.D
                    .description = My.Resources.RisorseBT.SC_Mkt_BackDutching
                Case "Mkt_LayDutching"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.D
                    .description = My.Resources.RisorseBT.SC_Mkt_LayDutching
                Case "Mkt_Chart"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.H
                    .description = My.Resources.RisorseBT.SC_Mkt_Chart
                Case "Mkt_CandleStickChart"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.H
                    .description = My.Resources.RisorseBT.SC_Mkt_CandleStickChart
                Case "Mkt_LadderCenter"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.C
                    .description = My.Resources.RisorseBT.SC_Mkt_LadderCenter
                Case "Mkt_CancelAllBets"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    ' Ctrl+Delete cancels all bets, and Shift+Delete in Mkt_CancelAllTradeBets
                    ' below uses the same key. Only the modifier tells the two apart.
                    .key_ = Keys.Delete
                    .description = My.Resources.RisorseBT.SC_Mkt_CancelAllBets
                Case "Mkt_Detach"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.F11
                    .description = My.Resources.RisorseBT.SC_Mkt_Detach
                Case "Mkt_SaveLog"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.S
                    .description = My.Resources.RisorseBT.SC_Mkt_SaveLog
                Case "Mkt_GoToEvent"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.Z
                    .description = My.Resources.RisorseBT.SC_Mkt_GoToEvent
                Case "Mkt_CancelAllTradeBets"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.Delete
                    .description = My.Resources.RisorseBT.SC_Mkt_CancelAllTradeBets
                Case "Mkt_CashoutTot"
                    .attivo = True
                    .key_ctrl = False
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.O
                    .description = My.Resources.RisorseBT.SC_Mkt_CashoutTot
                Case "Mkt_MyBets"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.Space
                    .description = My.Resources.RisorseBT.SC_Mkt_MyBets
                Case "Mkt_MultiBack"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.U
                    .description = My.Resources.RisorseBT.SC_Mkt_MultiBack
                Case "Mkt_MultiLay"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.U
                    .description = My.Resources.RisorseBT.SC_Mkt_MultiLay
                ' The footer ON and OFF entries both use L and differ only by Shift: Ctrl+L turns
                ' it on, Ctrl+Shift+L turns it off.
                Case "Mkt_Ladders_Footer_ON"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = False
                    .key_alt = False
                    .key_ = Keys.L
                    .description = My.Resources.RisorseBT.SC_Mkt_Ladders_Footer_ON
                Case "Mkt_Ladders_Footer_OFF"
                    .attivo = True
                    .key_ctrl = True
                    .key_shift = True
                    .key_alt = False
                    .key_ = Keys.L
                    .description = My.Resources.RisorseBT.SC_Mkt_Ladders_Footer_OFF
            End Select
        End With

        ' Returning through the function name hands back the same object built above. Nothing is
        ' cached between calls.
        getShortCutDefault = sc


    End Function


    ''' <summary>
    ''' Resets every entry of qualeset whose tag appears in quali. Tags in quali with no matching
    ''' entry are not added. If two entries share a tag, each is replaced by its own fresh default.
    ''' Replaced entries end up at the end of the collection, so the list order changes after a
    ''' reset.
    ''' </summary>
    Public Sub Shortcuts_SetToDefault(ByVal quali As List(Of String), ByRef qualeset As SetOpzioni)
        ' Any exception is swallowed silently, so a failure partway leaves some entries reset and
        ' others untouched.
        Try
            ' Enumerates a snapshot made by ToList, because the loop removes from and adds to
            ' ShortCuts. Enumerating the live collection while changing it would fail on the first
            ' Remove.
            For Each sc In qualeset.ShortCuts.ToList
                If quali.Contains(sc.tag) Then
                    ' Removes the old object and adds a new one instead of overwriting its fields.
                    ' Code still holding the old instance will therefore not see the defaults.
                    qualeset.ShortCuts.Remove(sc)
                    ' Looks up the default by the entry's own tag, not by the string in quali. The
                    ' two are equal here because Contains matched them.
                    Dim nuovo = getShortCutDefault(sc.tag)
                    qualeset.ShortCuts.Add(nuovo)
                End If
            Next
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Works in two steps. It first adds a bare placeholder carrying only the tag for each tag in
    ''' shortcuttags that getShortcutByTag does not find. It then passes just those tags to
    ''' Shortcuts_SetToDefault, which swaps each placeholder for its full default. Entries that
    ''' already exist, including any the user changed, are never touched.
    ''' </summary>
    Public Sub ShortCuts_CreateMissing()
        Try
            Dim aggiunti As New List(Of String)
            For Each item In shortcuttags
                ' Example: if BTOptions has no "Mkt_Chart" entry, a bare one is added here and
                ' later replaced by the Ctrl+H default.
                If BTOptions.getShortcutByTag(item) Is Nothing Then
                    BTOptions.ShortCuts.Add(New clOPT_ShortCut With {.tag = item})
                    aggiunti.Add(item)
                End If
            Next
            ' Skips the reset pass when nothing was missing. Exceptions in either step are
            ' swallowed, leaving whatever placeholders were already added.
            If aggiunti.Count > 0 Then
                Shortcuts_SetToDefault(aggiunti, BTOptions)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when the menu item accepts the shortcut and False otherwise. On failure the
    ''' shortcut is also turned off through sc.attivo, a change made on the object itself, so later
    ''' code using that object sees it as inactive.
    ''' </summary>
    Public Function setShortCutToTSMI(ByRef sc As clOPT_ShortCut,
                                      ByRef tsmi As ToolStripMenuItem) As Boolean
        Try
            ' The ShortcutKeys setter raises an exception when the combined value from getKeys is
            ' not a valid menu shortcut. That exception is what sends control to the Catch.
            tsmi.ShortcutKeys = sc.getKeys
            setShortCutToTSMI = True
        Catch ex As Exception
            ' Clears the item's shortcut (0 is Keys.None), so it is left with no shortcut rather
            ' than whatever it had before the failed assignment.
            tsmi.ShortcutKeys = 0 'Resetto
            sc.attivo = False
            ' The warning shows the shortcut's own text, the localized error message and the menu
            ' item's caption. This tells the user both which combination was rejected and where.
            MsgBox(sc.GetString & vbCrLf & My.Resources.RisorseBT.SC_ERROR & vbCrLf & tsmi.Text, MsgBoxStyle.Critical, My.Resources.RisorseBT.Avvertenza)
            setShortCutToTSMI = False
        End Try
    End Function

End Module
