''' <summary>
''' Provides a decimal stake editor: the user types into TextBox1, while NumericUpDown1 holds the
''' range-limited value and raises change notifications. Text is parsed with ValoreDecDaTXT and
''' formatted with BTNUMBERFORMAT, so reading and writing both use the same decimal separator.
''' Keystrokes are filtered as they arrive. The typed text is committed to the up-down, clamped
''' between Minimum and Maximum, on Enter or on leaving the text box. Each change to the up-down
''' value rewrites the text and re-raises ValueChanged with this control as sender.
''' </summary>
Public Class ctlUpDownStake
    Public Event ValueChanged(sender As Object)

    Public Sub New()

        InitializeComponent()
        ' Seeds the text with two fixed decimals, while later rewrites use "#0.##", which drops
        ' trailing zeros.
        TextBox1.Text = NumericUpDown1.Value.ToString("#0.00", BTNUMBERFORMAT)

        Me.NumericUpDown1.Controls(1).Visible = False

    End Sub


    Public Property Value As Decimal
        Get
            ' Reading Value can change the up-down. With DecimalPlaces 2 and text "3.456", it
            ' stores 3.46, which fires NumericUpDown1_ValueChanged and this control's
            ' ValueChanged. Text outside the range, such as "12" with Maximum 10, is ignored and
            ' the stored value is returned.
            Dim Valutatxt As Decimal = ValoreDecDaTXT(TextBox1.Text)
            Valutatxt = Math.Round(Valutatxt, CInt(NumericUpDown1.DecimalPlaces))

            If Valutatxt >= Me.Minimum AndAlso Valutatxt <= Me.Maximum Then
                If NumericUpDown1.Value <> Valutatxt Then
                    NumericUpDown1.Value = Valutatxt
                End If
                Return Valutatxt
            End If
            Return NumericUpDown1.Value

        End Get
        Set(ByVal value As Decimal)
            ' Rounds but does not clamp, so a value outside Minimum..Maximum makes NumericUpDown
            ' throw ArgumentOutOfRangeException.
            NumericUpDown1.Value = Math.Round(value, CInt(NumericUpDown1.DecimalPlaces))

        End Set
    End Property


    Public Property Maximum As Decimal
        Get
            Return NumericUpDown1.Maximum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDown1.Maximum = value
        End Set
    End Property

    Public Property Minimum As Decimal
        Get
            Return NumericUpDown1.Minimum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDown1.Minimum = value
        End Set
    End Property

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        Try
            If TextBox1.Text.Length > 0 Then
                ' Leaves a trailing separator untouched so a half-typed entry like "3," is not
                ' collapsed to "3" while the user is typing.
                If Not TextBox1.Text.EndsWith(",") AndAlso Not TextBox1.Text.EndsWith(".") Then
                    TextBox1.Text = NumericUpDown1.Value.ToString("#0.##", BTNUMBERFORMAT)
                End If
            End If
            RaiseEvent ValueChanged(Me)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Try
            ' Typing whichever of "." or "," is not the configured separator shows a warning and
            ' swallows the key.
            If CStr(e.KeyChar) = "."c And BTNUMBERFORMAT.NumberDecimalSeparator = ","c _
                        Or CStr(e.KeyChar) = ","c And BTNUMBERFORMAT.NumberDecimalSeparator = "."c Then

                ShowBT_MSGBOX(ParentForm, String.Format(My.Resources.RisorseBT.Avviso_Separatore_Decimale, e.KeyChar, BTNUMBERFORMAT.NumberDecimalSeparator), My.Resources.RisorseBT.Avvertenza, BTMSGBoxIcon.warning, "", "", Nothing, 400, 200, True, "")
                e.Handled = True
            ElseIf CStr(e.KeyChar) = vbCr Then
                ' Enter commits the text clamped to the range, so "15" with Maximum 10 becomes 10.
                NumericUpDown1.Value = Math.Max(Math.Min(ValoreDecDaTXT(TextBox1.Text), NumericUpDown1.Maximum), NumericUpDown1.Minimum)
                TextBox1.Text = NumericUpDown1.Value.ToString("#0.##", BTNUMBERFORMAT)
            ElseIf (IsNumeric(e.KeyChar) Or CStr(e.KeyChar) = BTNUMBERFORMAT.NumberDecimalSeparator Or CStr(e.KeyChar) = CStr(ChrW(Keys.Back)) Or CStr(e.KeyChar) = "-"c) Then
                ' Allows only one decimal separator in the text.
                If CStr(e.KeyChar) = BTNUMBERFORMAT.NumberDecimalSeparator And TextBox1.Text.Contains(e.KeyChar) Then
                    e.Handled = True
                End If
            Else
                e.Handled = True
            End If
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub TextBox1_Leave(sender As Object, e As EventArgs) Handles TextBox1.Leave
        Try
            Dim uds As Decimal

            uds = ValoreDecDaTXT(TextBox1.Text)
            ' Uses the same clamp as the Enter path, so leaving the text box commits what was
            ' typed.
            NumericUpDown1.Value = Math.Max(Math.Min(uds, NumericUpDown1.Maximum), NumericUpDown1.Minimum)
            TextBox1.Text = NumericUpDown1.Value.ToString("#0.##", BTNUMBERFORMAT)
        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub ctlUpDownStake_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Locks the control's height to the text box, so resizing changes only the width.
        Me.Height = TextBox1.Height
    End Sub

End Class
