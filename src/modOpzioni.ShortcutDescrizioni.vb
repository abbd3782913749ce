' Sets the user-visible description of every shortcut in an options set by matching each
' shortcut's tag to a text in the RisorseBT resources. The set is changed in place: the loop
' writes straight into the description of each shortcut object held by its ShortCuts collection.
' The method returns nothing and fills no new shortcuts; it only labels those already in the
' collection, so the set has to be populated before it is called.
Imports System.Windows.Forms

Partial Public Module modOpzioni

    ''' <summary>
    ''' check and set ShortCut descriptions
    ''' </summary>
    ''' <param name="setdiopzioni">set to handle</param>
    Public Sub Shortcuts_FillDescriptions(ByRef setdiopzioni As SetOpzioni)

        ' Any exception ends the loop early. Shortcuts after the failing one keep whatever
        ' description they already had. The error is logged, and the caller gets none.
        Try

            ' If ShortCuts is Nothing, or an item in it is Nothing, the resulting exception falls
            ' to the Catch below. No description is then set for that item or for any item after
            ' it.
            For Each sw As clOPT_ShortCut In setdiopzioni.ShortCuts
                ' The resource used is always named SC_ followed by the tag, so "Mkt_Chart" reads
                ' SC_Mkt_Chart. A tag with no Case here matches nothing, and its description stays
                ' as it was, with no error. Adding a shortcut therefore needs both a resource
                ' entry and a Case branch, or it keeps its old text.
                Select Case sw.tag
                    ' Tags with the Main_ prefix, from Main_Login through Main_Help below.
                    Case "Main_Login"
                        sw.description = My.Resources.RisorseBT.SC_Main_Login
                    Case "Main_Bankroll"
                        sw.description = My.Resources.RisorseBT.SC_Main_Bankroll
                    Case "Main_BankrollChart"
                        sw.description = My.Resources.RisorseBT.SC_Main_BankrollChart
                    Case "Main_Logout"
                        sw.description = My.Resources.RisorseBT.SC_Main_Logout
                    Case "Main_SimulationMode"
                        sw.description = My.Resources.RisorseBT.SC_Main_SimulationMode
                    Case "Main_StrategiesOutput"
                        sw.description = My.Resources.RisorseBT.SC_Main_StrategiesOutput
                    Case "Main_Options"
                        sw.description = My.Resources.RisorseBT.SC_Main_Options
                    Case "Main_Monitor"
                        sw.description = My.Resources.RisorseBT.SC_Main_Monitor
                    Case "Main_MonitorDetails"
                        sw.description = My.Resources.RisorseBT.SC_Main_MonitorDetails
                    Case "Main_BetsStatus"
                        sw.description = My.Resources.RisorseBT.SC_Main_BetsStatus
                    Case "Main_MarketProcessors"
                        sw.description = My.Resources.RisorseBT.SC_Main_MarketProcessors
                    Case "Main_Delete_All_Orders"
                        sw.description = My.Resources.RisorseBT.SC_Main_Delete_All_Orders
                    Case "Main_Chats"
                        sw.description = My.Resources.RisorseBT.SC_Main_Chats
                    Case "Main_Automation"
                        sw.description = My.Resources.RisorseBT.SC_Main_Automation
                    Case "Main_ClosedEvents"
                        sw.description = My.Resources.RisorseBT.SC_Main_ClosedEvents
                    Case "Main_MarketFilter"
                        sw.description = My.Resources.RisorseBT.SC_Main_MarketFilter
                    Case "Main_TT"
                        sw.description = My.Resources.RisorseBT.SC_Main_TT
                    Case "Main_Favourites"
                        sw.description = My.Resources.RisorseBT.SC_Main_Favourites
                    Case "Main_MM"
                        sw.description = My.Resources.RisorseBT.SC_Main_MM
                    Case "Main_MyMarkets"
                        sw.description = My.Resources.RisorseBT.SC_Main_MyMarkets
                    Case "Main_Stat_Betfair"
                        sw.description = My.Resources.RisorseBT.SC_Main_Stat_Betfair
                    Case "Main_Stored_Values"
                        sw.description = My.Resources.RisorseBT.SC_Main_Stored_Values
                    Case "Main_Calculator"
                        sw.description = My.Resources.RisorseBT.SC_Main_Calculator
                    Case "Main_Signals"
                        sw.description = My.Resources.RisorseBT.SC_Main_Signals
                    Case "Main_DisableAllSounds"
                        sw.description = My.Resources.RisorseBT.SC_Main_DisableAllSounds
                    Case "Main_Help"
                        ' Main_Help is the only entry that is formatted: GLOB_APPNAME is put in
                        ' place of the {0} placeholder in the resource text. If that text has no
                        ' placeholder, the name is simply not shown. If the text has stray braces,
                        ' String.Format throws, and the Catch stops the whole loop at this item.
                        sw.description = String.Format(My.Resources.RisorseBT.SC_Main_Help, GLOB_APPNAME)

                    ' Tags with the Mkt_ prefix. QP_RemoveMarketFav sits among them even though
                    ' its prefix differs, and the resource name follows its own tag.
                    Case "Mkt_AddMarketToMonitor"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_AddMarketToMonitor
                    Case "Mkt_AddMarketToFav"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_AddMarketToFav
                    Case "QP_RemoveMarketFav"
                        sw.description = My.Resources.RisorseBT.SC_QP_RemoveMarketFav
                    Case "Mkt_BackDutching"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_BackDutching
                    Case "Mkt_LayDutching"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_LayDutching
                    Case "Mkt_Chart"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_Chart
                    Case "Mkt_CandleStickChart"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_CandleStickChart
                    Case "Mkt_LadderCenter"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_LadderCenter
                    Case "Mkt_CancelAllBets"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_CancelAllBets
                    Case "Mkt_Detach"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_Detach
                    Case "Mkt_SaveLog"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_SaveLog
                    Case "Mkt_GoToEvent"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_GoToEvent
                    Case "Mkt_CancelAllTradeBets"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_CancelAllTradeBets
                    Case "Mkt_CashoutTot"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_CashoutTot
                    Case "Mkt_MyBets"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_MyBets
                    Case "Mkt_MultiBack"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_MultiBack
                    Case "Mkt_MultiLay"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_MultiLay

                    ' The ON and OFF states of the ladders footer are two separate shortcuts, each
                    ' with its own resource text, not one toggle that shares a description.
                    Case "Mkt_Ladders_Footer_ON"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_Ladders_Footer_ON
                    Case "Mkt_Ladders_Footer_OFF"
                        sw.description = My.Resources.RisorseBT.SC_Mkt_Ladders_Footer_OFF

                End Select
            Next
        Catch ex As Exception
            ' GetCurrentMethod returns the MethodBase of this sub. LogError gets it together with
            ' the exception, so the log entry names where the failure came from.
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            LogError(ex, mb)
        End Try

    End Sub

End Module
