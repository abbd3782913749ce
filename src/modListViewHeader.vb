' Paints the empty strip of a ListView header to the right of its last column with the theme
' background and a light-gray border. It gets a device context on the header window, draws, then
' disposes the Graphics and releases the context. forzaRidisegnoOltreHeader re-assigns the last
' column's width to its current value.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Module modListViewHeader
    Private Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    <DllImport("user32.dll")>
    Public Function GetDC(ByVal hwnd As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As IntPtr
    End Function

    Public Function GetHeaderControl(ByVal list As ListView) As IntPtr
        ' The header window handle is returned by a message sent to the list view.
        Return SendMessage(list.Handle, 4127, IntPtr.Zero, IntPtr.Zero)
    End Function

    Public Sub DisegnaOltreHeader(ByRef lv As ListView, ByRef boundslast As Rectangle)
        Dim hwnd As IntPtr = GetHeaderControl(lv)
        Dim hdc As IntPtr = GetDC(hwnd)
        Dim g As Graphics = Graphics.FromHdc(hdc)
        ' The rectangle runs from the last column's right edge to 30 pixels past the list's width.
        Dim rec As New Rectangle(boundslast.Right, boundslast.Top, lv.Width - boundslast.Right + 30, boundslast.Height)
        g.FillRectangle(temaSelezionato.brush_genericBG, rec)
        ' The border is moved up one pixel and made one pixel shorter before it is drawn.
        rec.Y -= 1
        rec.Height -= 1
        g.DrawRectangle(Pens.LightGray, rec)
        g.Dispose()
        ReleaseDC(hwnd, hdc)
    End Sub


    Public Sub forzaRidisegnoOltreHeader(ByRef lv As ListView)
        Try
            ' An empty list view is skipped. The width is assigned back unchanged, so no column
            ' resizes, and any exception is swallowed.
            If lv.Columns.Count > 0 Then
                lv.Columns(lv.Columns.Count - 1).Width = lv.Columns(lv.Columns.Count - 1).Width
            End If
        Catch ex As Exception

        End Try
    End Sub

End Module
