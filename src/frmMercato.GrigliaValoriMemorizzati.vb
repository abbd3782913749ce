' Handles the market form's runner grid and its stored-values list. Pressing the left button in
' the first grid column records a start point, and the mouse-move handler compares later positions
' against it to begin a drag whose data the drop handler turns back into a row move. The same
' mouse-move handler also sets hover flags and slot indexes for the cashout and automation
' columns, then invalidates the cell so it is repainted. The stored-values list is rebuilt in full
' from the market and runner collections, patched or extended one row at a time by a change event,
' and rebuilt again after deletions. A paint handler draws home-team card icons.
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports SyriRen.Comp

Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used below as the exclusive lower Y bound of the second band of automation slots.
    ''' </summary>
    Private Const STAT_larghezzavalori As Integer = 40

    ''' <summary>
    ''' Records blink state for the affected grid index only on the last notification of a trade and
    ''' only when cell blinking is enabled. The state is kept in three parallel arrays indexed by
    ''' iBTr: the flag, the side and the brush.
    ''' </summary>
    Private Sub m_btmercato_ScambioAvvenuto(ByRef sender As Object, isLast As Boolean, side As STRTG_tipoLato, quota As Decimal,
                                            riga As Integer, importo As Decimal, iBTr As Integer, brushblink As Brush) Handles m_btmercato.ScambioAvvenuto
        Try
            If isLast AndAlso BTOptions.TradingGrid.BlinkCelle Then
                m_BlinkaGriglia(iBTr) = True
                m_BlinkaGrigliaLATO(iBTr) = side
                m_BlinkaGrigliaBrush(iBTr) = brushblink
                Task.Run(Sub()
                             Try
                             Catch ex As Exception

                             End Try
                         End Sub)
            End If

        Catch ex As Exception
            ' The log text is built by reflection as "TypeFullName.MethodName(ParamType
            ' name,...)". Every handler in this file uses the same pattern.
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try
    End Sub

    ''' <summary>
    ''' The column under the pointer decides what happens. Column 0 handles row dragging. The
    ''' cashout column is split into two hover zones. The automation column is hit-tested against a
    ''' row of five slots in two bands.
    ''' </summary>
    Private Sub griglia_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles griglia.CellMouseMove
        Try
            If e.RowIndex > -1 And e.ColumnIndex = 0 Then
                'visualizza la freccia e gestisci lo spostamento del runner
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    ' These are distances from the point recorded in griglia_CellMouseDown.
                    Dim iDistanceX As Integer = Math.Abs(DragRows_StartPosition.X - e.X)
                    Dim iDistanceY As Integer = Math.Abs(DragRows_StartPosition.Y - e.Y)

                    ' Horizontal movement is checked against Detach_Offset and vertical movement
                    ' against DragRows_Offset. The row Tag is the drag payload, and
                    ' griglia_DragDrop reads it back as a string runner id. Resetting the start
                    ' point afterwards stops a second drag from starting at once.
                    If iDistanceX > Detach_Offset Or iDistanceY > DragRows_Offset Then
                        griglia.DoDragDrop(sender.Rows(e.RowIndex).tag, DragDropEffects.Move)
                        DragRows_StartPosition = New Point
                    End If
                Else
                    ' With the left button up, any stale press point is cleared, so a later move
                    ' cannot start a drag from an old position.
                    DragRows_StartPosition = New Point
                End If
                m_MouseOnCashoutGrid1 = False
                m_MouseOnCashoutGrid2 = False
            ElseIf e.RowIndex > -1 And e.ColumnIndex = GRIGLIACOLCASHOUT Then
                ' The left three quarters of the cell is zone 1 and the rest is zone 2. For
                ' example, with a width of 80 the split is at 60: X=59 gives zone 1 and X=60 gives
                ' zone 2.
                If e.X < (griglia.Rows(e.RowIndex).Cells(e.ColumnIndex).Size.Width * 0.75) Then
                    m_MouseOnCashoutGrid1 = True
                    m_MouseOnCashoutGrid2 = False
                Else
                    m_MouseOnCashoutGrid1 = False
                    m_MouseOnCashoutGrid2 = True
                End If
            ElseIf e.RowIndex > -1 And e.ColumnIndex = GRIGLIACOLONNAAUTOMAZIONE Then
                ' -1 means no slot or row is under the pointer. Each move resets these values
                ' before hit-testing.
                m_AS_SlotOccupatoMouse = -1
                m_AS_IndicePredefMouse = -1
                m_AS_SlotVuotoMouse = -1
                For iSlot As Integer = 1 To 5
                    ' Slots are 22 pixels wide starting at X=1. Slot 1 covers 1<X<23, slot 2
                    ' covers 23<X<45, and so on up to slot 5 at 89<X<111. The top band covers
                    ' 1<Y<19. Because the bounds are strict, X=23 falls in no slot. X=30 gives
                    ' slot 2.
                    If e.X > 1 + ((iSlot - 1) * 22) And e.X < 1 + (iSlot * 22) And
                               e.Y > 1 And e.Y < 19 Then
                        ' A slot counts as occupied when its executor entry, at zero-based index
                        ' iSlot-1, is not Nothing. The row Tag is stored alongside so the row can
                        ' be identified later.
                        If m_btmercato.EsecutoriStrategia(iSlot - 1)(True) IsNot Nothing Then
                            m_AS_SlotOccupatoMouse = iSlot
                            m_AS_IndicePredefMouse = griglia.Rows(e.RowIndex).Tag
                        Else
                            m_AS_SlotVuotoMouse = iSlot
                        End If
                        Exit For
                    End If
                Next

                ' The second band uses the same X slots with 22<Y<40. A hit there also overwrites
                ' m_AS_IndicePredefMouse with this row's Tag. A miss leaves that index as the
                ' first loop set it.
                m_StrategiaPredefSottoMouse = -1
                For iSlot As Integer = 1 To 5
                    If e.X > 1 + ((iSlot - 1) * 22) And e.X < 1 + (iSlot * 22) And
                               e.Y > 22 And e.Y < STAT_larghezzavalori Then
                        m_StrategiaPredefSottoMouse = iSlot
                        m_AS_IndicePredefMouse = griglia.Rows(e.RowIndex).Tag
                        Exit For
                    End If
                Next
            Else
                m_MouseOnCashoutGrid1 = False
                m_MouseOnCashoutGrid2 = False
            End If
            ' Repainting the hovered cell lets its drawing reflect the flags just set.
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then
                griglia.InvalidateCell(griglia.Rows(e.RowIndex).Cells(e.ColumnIndex))
            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try
    End Sub

    ''' <summary>
    ''' Any drag entering the grid is accepted as a move. griglia_DragOver repeats this on every
    ''' movement.
    ''' </summary>
    Private Sub griglia_DragEnter(sender As Object, e As DragEventArgs) Handles griglia.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub griglia_DragDrop(sender As Object, e As DragEventArgs) Handles griglia.DragDrop
        Try
            ' DragEventArgs coordinates are in screen space, so they must be converted to client
            ' space before hit-testing.
            Dim clientPoint As Point = griglia.PointToClient(New Point(e.X, e.Y))
            'identifica la riga con cui interscambiare la posizione
            Dim iNewIndex As Integer = griglia.HitTest(clientPoint.X, clientPoint.Y).RowIndex

            ' HitTest returns -1 when the drop lands outside any row, and such drops are ignored.
            If e.Effect = DragDropEffects.Move And iNewIndex >= 0 Then
                ' The payload is the row Tag set as drag data, read as a runner id.
                ' GetRigaGrigliaDaRunnerIndex maps it back to the row's current position.
                Dim iidrunner As Integer = BTCint(e.Data.GetData(DataFormats.StringFormat))
                Dim iOldIndex As Integer = GetRigaGrigliaDaRunnerIndex(iidrunner)
                Dim myRow As DataGridViewRow = griglia.Rows(iOldIndex)
                If iOldIndex <> iNewIndex Then
                    ' The row is removed and then inserted at the target index. Moving row 1 to
                    ' index 4 removes it, shifts rows 2 to 4 up by one, and leaves it at index 4
                    ' with the former row 4 just above it.
                    griglia.Rows.Remove(myRow)
                    griglia.Rows.Insert(iNewIndex, myRow)
                End If
            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try
    End Sub
    Private Sub griglia_DragOver(sender As Object, e As DragEventArgs) Handles griglia.DragOver
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Only left presses record the start point that griglia_CellMouseMove measures drag distance
    ''' from.
    ''' </summary>
    Private Sub griglia_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles griglia.CellMouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                DragRows_StartPosition = e.Location
            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch: market values first, then each runner's values. The columns
    ''' are owner, name, type label, value, note, modification time ("g" format) and modifier. The
    ''' Tag is 0 for the market and the runner index for runners. The change handler and the
    ''' deletion both find rows by this Tag and by SubItems(1).
    ''' </summary>
    Private Sub CompilaLVStoredValues()

        Try
            lvStoredValues.Items.Clear()

            'valori riferiti al mercato
            If m_btmercato.MarketStoredValues IsNot Nothing AndAlso m_btmercato.MarketStoredValues.Count > 0 Then
                For Each sv In m_btmercato.MarketStoredValues
                    Dim lvitem As ListViewItem = lvStoredValues.Items.Add(My.Resources.RisorseBT.Mercato)
                    ' Turning this off lets SetLVSubItem style individual sub-items later.
                    lvitem.UseItemStyleForSubItems = False
                    lvitem.SubItems.Add(sv.nome)
                    Select Case sv.tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            lvitem.SubItems.Add("Dec")
                            lvitem.SubItems.Add(sv.valoredec.ToString)
                        Case STRTG_TipoStoredValue.tipo_integer
                            lvitem.SubItems.Add("Int")
                            lvitem.SubItems.Add(sv.valoreint.ToString)
                        Case STRTG_TipoStoredValue.tipo_string
                            lvitem.SubItems.Add("Txt")

                            Dim softvalore As String = ""
                            ' Text containing "{" also shows its expansion by FillVariabiliEmail
                            ' in brackets, so "a {x}" displays as "a {x} [expanded text]".
                            If sv.valorestr.Contains("{") Then
                                softvalore = " [" & m_btmercato.FillVariabiliEmail(sv.valorestr, m_btmercato, Nothing) & "]"
                            End If
                            lvitem.SubItems.Add(sv.valorestr & softvalore)
                        Case STRTG_TipoStoredValue.tipo_odd
                            lvitem.SubItems.Add(My.Resources.RisorseBT.Quota)
                            lvitem.SubItems.Add(sv.valoreodd.ToString)
                        Case STRTG_TipoStoredValue.tipo_datetime
                            lvitem.SubItems.Add(My.Resources.RisorseBT.Data_Ora)
                            ' "G" gives the general date with long time for the value. The
                            ' modification time uses the shorter "g" format.
                            lvitem.SubItems.Add(sv.valoredatetime.ToString("G"))
                    End Select
                    lvitem.SubItems.Add(sv.nota)
                    lvitem.SubItems.Add(sv.dataoramod.ToString("g"))
                    lvitem.SubItems.Add(sv.modificatoda)

                    ' Tag 0 marks market-level values.
                    lvitem.Tag = 0

                Next
            End If
            ' Runners are numbered from 1 to m_numero_runners, matching the BTRunner indexing.
            For iRunner = 1 To m_numero_runners
                'valori riferiti al runner
                For Each sv In m_btmercato.BTRunner(iRunner).Runner_Stored_Values
                    Dim lvitem As ListViewItem = lvStoredValues.Items.Add(m_btmercato.BTRunner(iRunner).selectionNameWH)
                    lvitem.UseItemStyleForSubItems = False
                    lvitem.SubItems.Add(sv.nome)
                    Select Case sv.tipo
                        Case STRTG_TipoStoredValue.tipo_decimal
                            lvitem.SubItems.Add("Dec")
                            lvitem.SubItems.Add(sv.valoredec.ToString)
                        Case STRTG_TipoStoredValue.tipo_integer
                            lvitem.SubItems.Add("Int")
                            lvitem.SubItems.Add(sv.valoreint.ToString)
                        Case STRTG_TipoStoredValue.tipo_string
                            lvitem.SubItems.Add("Txt")

                            Dim softvalore As String = ""
                            If sv.valorestr.Contains("{") Then
                                softvalore = " [" & m_btmercato.FillVariabiliEmail(sv.valorestr, m_btmercato, Nothing) & "]"
                            End If
                            lvitem.SubItems.Add(sv.valorestr & softvalore)

                        Case STRTG_TipoStoredValue.tipo_odd
                            lvitem.SubItems.Add(My.Resources.RisorseBT.Quota)
                            lvitem.SubItems.Add(sv.valoreodd.ToString)
                        Case STRTG_TipoStoredValue.tipo_datetime
                            lvitem.SubItems.Add(My.Resources.RisorseBT.Data_Ora)
                            lvitem.SubItems.Add(sv.valoredatetime.ToString("G"))
                    End Select
                    lvitem.SubItems.Add(sv.nota)
                    lvitem.SubItems.Add(sv.dataoramod.ToString("g"))
                    lvitem.SubItems.Add(sv.modificatoda)

                    ' Tag holds the runner index, which deleteStoredValue receives back on
                    ' deletion.
                    lvitem.Tag = iRunner

                Next
            Next

            ' The tab is added only when there is something to show and it is not already present.
            ' It is never removed here.
            If lvStoredValues.Items.Count > 0 AndAlso Not TabControl1.TabPages.Contains(TP_ValoriMemorizzati) Then
                TabControl1.TabPages.Add(TP_ValoriMemorizzati)

                ' With the dark theme, forzaRidisegnoOltreHeader is called on the list after
                ' filling it.
                If GLOB_ISTEMASCURO Then

                    forzaRidisegnoOltreHeader(lvStoredValues)

                End If
            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try

    End Sub

    ''' <summary>
    ''' When soloaggiornato is True, this patches the value, note, time and modifier of an existing
    ''' row matched on Tag and name. When it is False, it appends a new row. Text values shown here
    ''' carry no bracketed expansion, unlike the full rebuild.
    ''' </summary>
    Private Sub m_btmercato_EV_AUTOM_VariatoSV_MKT_SEL(ByRef sender As Object, ByRef esecutore As Object, soloaggiornato As Boolean,
                                                       valorestored As clBT_StoredValue, selindex As Integer) Handles m_btmercato.EV_AUTOM_VariatoSV_MKT_SEL_FMKT
        Try
            'mostra l'area dei valori salvati del mercato
            If soloaggiornato = False AndAlso Not Me.TabControl1.TabPages.Contains(TP_ValoriMemorizzati) Then
                TabControl1.TabPages.Add(TP_ValoriMemorizzati)
            End If

            If soloaggiornato Then
                For Each litem As ListViewItem In lvStoredValues.Items
                    ' Only the first row matching both the owner index and the name is patched. If
                    ' none matches, the list is left unchanged.
                    If litem.Tag = selindex And litem.SubItems(1).Text = valorestored.nome Then
                        Select Case valorestored.tipo
                            Case STRTG_TipoStoredValue.tipo_string
                                SetLVSubItem(litem.SubItems(3), valorestored.valorestr, Nothing, Nothing, False)
                            Case STRTG_TipoStoredValue.tipo_integer
                                SetLVSubItem(litem.SubItems(3), valorestored.valoreint.ToString, Nothing, Nothing, False)
                            Case STRTG_TipoStoredValue.tipo_decimal
                                SetLVSubItem(litem.SubItems(3), valorestored.valoredec.ToString, Nothing, Nothing, False)
                            Case STRTG_TipoStoredValue.tipo_odd
                                SetLVSubItem(litem.SubItems(3), valorestored.valoreodd.ToString, Nothing, Nothing, False)
                            Case STRTG_TipoStoredValue.tipo_datetime
                                SetLVSubItem(litem.SubItems(3), valorestored.valoredatetime.ToString("G"), Nothing, Nothing, False)
                        End Select

                        SetLVSubItem(litem.SubItems(4), valorestored.nota, Nothing, Nothing, False)
                        SetLVSubItem(litem.SubItems(5), valorestored.dataoramod.ToString("g"), Nothing, Nothing, False)
                        SetLVSubItem(litem.SubItems(6), valorestored.modificatoda, Nothing, Nothing, False)

                        Exit For
                    End If
                Next
            Else
                Dim lvitem As ListViewItem
                ' A selindex of 0 stands for the market, and any other value is a runner index
                ' into BTRunner.
                If selindex = 0 Then
                    lvitem = lvStoredValues.Items.Add(My.Resources.RisorseBT.Mercato)
                Else
                    lvitem = lvStoredValues.Items.Add(m_btmercato.BTRunner(selindex).selectionNameWH)
                End If
                lvitem.UseItemStyleForSubItems = False
                lvitem.SubItems.Add(valorestored.nome)
                Select Case valorestored.tipo
                    Case STRTG_TipoStoredValue.tipo_string
                        lvitem.SubItems.Add("Txt")
                        lvitem.SubItems.Add(valorestored.valorestr)
                    Case STRTG_TipoStoredValue.tipo_integer
                        lvitem.SubItems.Add("Int")
                        lvitem.SubItems.Add(valorestored.valoreint.ToString)
                    Case STRTG_TipoStoredValue.tipo_decimal
                        lvitem.SubItems.Add("Dec")
                        lvitem.SubItems.Add(valorestored.valoredec.ToString)
                    Case STRTG_TipoStoredValue.tipo_odd
                        lvitem.SubItems.Add(My.Resources.RisorseBT.Quota)
                        lvitem.SubItems.Add(valorestored.valoreodd.ToString)
                    Case STRTG_TipoStoredValue.tipo_datetime
                        lvitem.SubItems.Add(My.Resources.RisorseBT.Data_Ora)
                        lvitem.SubItems.Add(valorestored.valoredatetime.ToString("G"))
                End Select
                lvitem.SubItems.Add(valorestored.nota)
                lvitem.SubItems.Add(valorestored.dataoramod.ToString("g"))
                lvitem.SubItems.Add(valorestored.modificatoda)

                ' This sets the same Tag convention as CompilaLVStoredValues, so later updates and
                ' deletions can find this row.
                lvitem.Tag = selindex

            End If

            If GLOB_ISTEMASCURO Then

                forzaRidisegnoOltreHeader(lvStoredValues)

            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every selected stored value after confirmation, but only when the dialog returns Ok.
    ''' </summary>
    Private Sub cancellaSVSelezionati()
        Try
            If lvStoredValues.SelectedItems.Count > 0 Then
                If ShowBT_MSGBOX(Me, My.Resources.RisorseBT.QuestionDeleteSV, My.Resources.RisorseBT.Elim_Conferma_Titolo, BTMSGBoxIcon.question, My.Resources.RisorseBT.NO, My.Resources.RisorseBT.SI,
                                  Nothing, 300, 200, False, "") = MsgBoxResult.Ok Then

                    ' Items are only read inside the loop, and the list is rebuilt after it, so
                    ' SelectedItems is not modified while it is being enumerated.
                    For Each litem As ListViewItem In lvStoredValues.SelectedItems
                        m_btmercato.deleteStoredValue(litem.SubItems(1).Text, litem.Tag)
                    Next

                    ' Rebuilding from the model, rather than removing items one by one, keeps the
                    ' list matched to what deleteStoredValue left.
                    CompilaLVStoredValues()

                End If
            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try
    End Sub

    Private Sub lvStoredValues_KeyUp(sender As Object, e As KeyEventArgs) Handles lvStoredValues.KeyUp
        Try
            ' The Delete key is the only keyboard path to deleting stored values.
            If e.KeyValue = Keys.Delete Then
                cancellaSVSelezionati()
            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try
    End Sub

    ''' <summary>
    ''' When cards in the result are enabled and a football result exists, this draws 12x12 icons
    ''' left to right at Y=2. Yellows come first, then reds, then each home yellow-red event. Each
    ''' icon advances X by 12: two yellows and one red are drawn at X=1, 13 and 25, and the next
    ''' icon would start at 37.
    ''' </summary>
    Private Sub lblhome_Paint(sender As Object, e As PaintEventArgs) Handles lblhome.Paint

        Try
            If BTOptions.Risultati.CartelliniInRisultato AndAlso risCalcio IsNot Nothing Then

                'disegna i cartellini sopra la riga delle goal per la home
                Dim iStartFrom As Integer = 1
                For i As Integer = 1 To risCalcio.CartelliniGialli_H
                    e.Graphics.DrawImage(My.Resources.RisorseBT._12_yellowcard, iStartFrom, 2, 12, 12)
                    iStartFrom += 12
                Next

                For i As Integer = 1 To risCalcio.CartelliniRossi_H
                    e.Graphics.DrawImage(My.Resources.RisorseBT._12_redcard, iStartFrom, 2, 12, 12)
                    iStartFrom += 12
                Next

                For Each ev In risCalcio.eventi
                    If ev.tipo = mod_RisultatiBT.tipoeventibarratempo.cartellinogiallorosso And ev.home = True Then
                        e.Graphics.DrawImage(My.Resources.RisorseBT._12_yelllowredcard, iStartFrom, 2, 12, 12)
                        iStartFrom += 12
                    End If

                Next

            End If
        Catch ex As Exception
            BTLogWrite(ex, $"{Reflection.MethodBase.GetCurrentMethod.ReflectedType.FullName}.{Reflection.MethodBase.GetCurrentMethod.Name}({String.Join(",", System.Reflection.MethodInfo.GetCurrentMethod.GetParameters().Select(Function(o) $"{o.ParameterType} {o.Name}").ToArray)})")
        End Try

    End Sub

End Class
