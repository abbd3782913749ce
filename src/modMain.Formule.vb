' Checks user-written formulas by replacing each variable reference and ODDSHIFT call with a fixed
' literal, then evaluating the result, and also supplies a few display and logging helpers.
' sostituisciZeroVariabiliFormula produces the literal-only expression, using getParametriFormula
' to read ODDSHIFT arguments. ValidaformulaBool and ValidaformulaNumero pass that expression to
' ValutaEspressione and accept it only if the result is a boolean or a number. The remaining
' functions map competition names to image keys, choose a WOM color, append lines to a text file
' and build ordinal labels, reading language, WOM mode and colors from the shared BTOptions
' settings.
Imports System.IO
Imports IO = System.IO
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Web
Imports MailKit.Net.Imap
Imports MailKit.Net.Smtp
Imports MailKit.Search
Imports Microsoft.Web.WebView2.Core
Imports MimeKit
Imports Newtonsoft.Json
Imports ScottPlot.WinForms
Partial Public Module modMain

#Region "Stringhe Formattate"



    ''' <summary>
    ''' Builds a test version of a formula in a fixed order: A. values, M. variables, R. outcome
    ''' variables, bracketed custom variables, then ODDSHIFT calls. Function arguments therefore
    ''' hold only literals by the time they are parsed. Each step is a plain substring Replace, so
    ''' when one name in a list is a prefix of another, the list order decides which one matches.
    ''' Any exception makes the function return an empty string.
    ''' </summary>
    Private Function sostituisciZeroVariabiliFormula(espressione As String) As String
        Try

            ' The current date-time, in the culture's general "G" format, is wrapped in "#"
            ' delimiters so that the evaluator receives a date literal instead of the variable
            ' name.
            espressione = espressione.Replace("A.NOW", "#" & Now.ToString("G") & "#")  ' sostituisco A.NOW con una stringa che contiene la data-ora attuale
            espressione = espressione.Replace("A.SIMULATIONMODE", ModoSIMULAZIONE.ToString)

            ' Each M. variable gets a literal of the type a real value would have: BET_IN_PROGRESS
            ' becomes true, NAME, STATUS, COMPETITION and EVENT become the text 'test', and all
            ' others become 0. For example "M.NAME = 'x'" becomes "'test' = 'x'".
            Dim varlistMatch() As String = VariabiliFormulaM
            For Each var As String In varlistMatch
                If var = "BET_IN_PROGRESS" Then
                    espressione = espressione.Replace("M." & var, "true")
                ElseIf var = "NAME" Or var = "STATUS" Or var = "COMPETITION" Or var = "EVENT" Then
                    espressione = espressione.Replace("M." & var, "'test'")
                Else
                    espressione = espressione.Replace("M." & var, "0")
                End If
            Next

            ' variabili relative agli outcome
            For i = 1 To 60
                ' Covers outcome indexes 1 to 60 with the four prefixes R.#, R.L#, R.B# and R.V#.
                ' Because the pattern includes the dot after the index, "R.1." does not match
                ' inside "R.10.". References to indexes above 60 are left unchanged.
                For Each var As String In VariabiliFormulaR
                    If var = "NAME" Then
                        espressione = espressione.Replace("R." & i.ToString & "." & var, "'test'")
                        espressione = espressione.Replace("R.L" & i.ToString & "." & var, "'test'")
                        espressione = espressione.Replace("R.B" & i.ToString & "." & var, "'test'")
                        espressione = espressione.Replace("R.V" & i.ToString & "." & var, "'test'")
                    Else
                        espressione = espressione.Replace("R." & i.ToString & "." & var, "0")
                        espressione = espressione.Replace("R.L" & i.ToString & "." & var, "0")
                        espressione = espressione.Replace("R.B" & i.ToString & "." & var, "0")
                        espressione = espressione.Replace("R.V" & i.ToString & "." & var, "0")
                    End If
                Next
            Next

            ' sostituisco le variabili definite a livello di strategia M.[nome variabile], S.[nome variabile], R.#.[nome variabile] quando sono utilizzate da altre variabili (Trigger, livello...) viene sostituita col valore calcolato 1 volta dopo la chiusura della validazione delle variabili
            While espressione.Contains("M.[")
                ' Reads the name between the first "M.[" and the next "]", then replaces every
                ' occurrence of that reference with 0, so each loop pass removes one distinct
                ' name. For example, "M.[a] + M.[b] > M.[a]" becomes "0 + M.[b] > 0" and then "0 +
                ' 0 > 0". With no closing bracket, the loop stops and the remaining text is left
                ' as it is.
                Dim e As String = espressione.Substring(espressione.IndexOf("M.[") + 3)
                If e.IndexOf("]") >= 0 Then
                    e = e.Substring(0, e.IndexOf("]"))
                Else
                    Exit While
                End If
                espressione = espressione.Replace("M.[" & e & "]", "0")
            End While
            While espressione.Contains("S.[")
                ' Same single-name-per-pass replacement as the M.[ loop, applied to S.[
                ' references.
                Dim e As String = espressione.Substring(espressione.IndexOf("S.[") + 3)
                If e.IndexOf("]") >= 0 Then
                    e = e.Substring(0, e.IndexOf("]"))
                Else
                    Exit While
                End If
                espressione = espressione.Replace("S.[" & e & "]", "0")
            End While
            While espressione.Contains("A.[")
                ' Same single-name-per-pass replacement, applied to A.[ references.
                Dim e As String = espressione.Substring(espressione.IndexOf("A.[") + 3)
                If e.IndexOf("]") >= 0 Then
                    e = e.Substring(0, e.IndexOf("]"))
                Else
                    Exit While
                End If
                espressione = espressione.Replace("A.[" & e & "]", "0")
            End While
            While espressione.Contains("PV[")
                ' PV[ has no dot after its letters, so its name starts three characters after the
                ' match, the same offset as the other prefixes.
                Dim e As String = espressione.Substring(espressione.IndexOf("PV[") + 3)
                If e.IndexOf("]") >= 0 Then
                    e = e.Substring(0, e.IndexOf("]"))
                Else
                    Exit While
                End If
                espressione = espressione.Replace("PV[" & e & "]", "0")
            End While
            For i = 1 To 60
                While espressione.Contains("R." & i.ToString & ".[")
                    ' The offset is the prefix length, so the name starts right after the bracket.
                    ' For "R.12.[x]" the prefix "R.12.[" has 6 characters and the extracted name
                    ' is "x".
                    Dim e As String = espressione.Substring(espressione.IndexOf("R." & i.ToString & ".[") + Len("R." & i.ToString & ".["))
                    If e.IndexOf("]") >= 0 Then
                        e = e.Substring(0, e.IndexOf("]"))
                    Else
                        Exit While
                    End If
                    espressione = espressione.Replace("R." & i.ToString & ".[" & e & "]", "0")
                End While
                While espressione.Contains("R.L" & i.ToString & ".[")
                    Dim e As String = espressione.Substring(espressione.IndexOf("R.L" & i.ToString & ".[") + Len("R.L" & i.ToString & ".["))
                    If e.IndexOf("]") >= 0 Then
                        e = e.Substring(0, e.IndexOf("]"))
                    Else
                        Exit While
                    End If
                    espressione = espressione.Replace("R.L" & i.ToString & ".[" & e & "]", "0")
                End While
                While espressione.Contains("R.B" & i.ToString & ".[")
                    Dim e As String = espressione.Substring(espressione.IndexOf("R.B" & i.ToString & ".[") + Len("R.B" & i.ToString & ".["))
                    If e.IndexOf("]") >= 0 Then
                        e = e.Substring(0, e.IndexOf("]"))
                    Else
                        Exit While
                    End If
                    espressione = espressione.Replace("R.B" & i.ToString & ".[" & e & "]", "0")
                End While
                While espressione.Contains("R.V" & i.ToString & ".[")
                    Dim e As String = espressione.Substring(espressione.IndexOf("R.V" & i.ToString & ".[") + Len("R.V" & i.ToString & ".["))
                    If e.IndexOf("]") >= 0 Then
                        e = e.Substring(0, e.IndexOf("]"))
                    Else
                        Exit While
                    End If
                    espressione = espressione.Replace("R.V" & i.ToString & ".[" & e & "]", "0")
                End While
            Next

            ' sostituisco le funzioni
            espressione = espressione.Replace("ODDSHIFT (", "ODDSHIFT(")
            ' Spacing was normalized just before this loop, so a single search pattern finds every
            ' call. The arguments are parsed so that a non-numeric tick count makes CInt throw,
            ' which sends the function to its Catch and returns an empty string. Then the text
            ' from "ODDSHIFT(" up to the first ")" is replaced with 0. For example, "ODDSHIFT(2.5,
            ' 3) > 1" becomes "0 > 1".
            While espressione.Contains("ODDSHIFT(")
                Dim parametri() As String = getParametriFormula("ODDSHIFT", espressione)
                Dim quotaoriginale As Decimal = ValoreDecDaTXT(parametri(0))
                Dim ticks As Integer = CInt(parametri(1))
                ' The return value is not used; the call only runs the quote calculation on the
                ' parsed arguments.
                getQuotaConOffset(quotaoriginale, ticks, 349)
                ' InStr is 1-based, so subtracting 1 gives the 0-based start for Substring. The
                ' second cut stops at the first ")", which includes that closing parenthesis in
                ' the text to replace.
                Dim oddshift As String = espressione.Substring(InStr(espressione, "ODDSHIFT(") - 1)
                oddshift = oddshift.Substring(0, InStr(oddshift, ")"))
                espressione = espressione.Replace(oddshift, "0")
            End While


            Return espressione
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Dato il nome della funzione e l'espressione, contenente anche la funzione (con i parametri), restituisce un array con i parametri
    ''' </summary>
    ''' <param name="nomefunzione">nome della funzione, nel formato nnnn, ad esempio ODDSHIFT</param>
    ''' <param name="espressione">espressione contenente la funzione, ad esempio ODDSHIFT (4.0, 3)</param>
    ''' <returns>array di stringhe contenente i parametri della funzione, ad esempio {"4.0"; "3"}</returns>
    Public Function getParametriFormula(nomefunzione As String, espressione As String) As String()
        ' Finds the function name, then the first "(" after it, takes the text up to the first ")"
        ' and trims it, then splits on commas. Each piece keeps its own spaces, so "ODDSHIFT (4.0,
        ' 3)" gives "4.0" and " 3". Nested parentheses end the argument list early. When no ")"
        ' follows, Substring gets a negative length and throws, and the function returns Nothing.
        Try
            ' isolo i parametri della formula
            Dim parameter = espressione.Substring(espressione.IndexOf("(", espressione.IndexOf(nomefunzione) + nomefunzione.Length) + 1).Trim
            parameter = parameter.Substring(0, InStr(parameter, ")") - 1).Trim
            Return parameter.Split(",")
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function


#End Region

#Region "Generale"

    ''' <summary>
    ''' Controlla la validità della formula (ma non solo), il risultato DEVE restituire un True
    ''' </summary>
    ''' <param name="espressione"></param>
    ''' <returns></returns>
    Public Function ValidaformulaBool(espressione As String) As Boolean
        ' Valid only when the substituted formula evaluates to "true" or "false" in any letter
        ' case. Any other result returns False, and so does an exception, because the function
        ' then ends without a Return and Boolean defaults to False.
        Try
            espressione = sostituisciZeroVariabiliFormula(espressione)
            espressione = ValutaEspressione(espressione)
            Select Case espressione.ToLower
                Case "true", "false"
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    ''' <summary>
    ''' Controlla la validità della formula (ma non solo), il risultato DEVE restituire un Numero
    ''' </summary>
    ''' <param name="espressione"></param>
    ''' <returns></returns>
    Public Function ValidaformulaNumero(espressione As String) As Boolean
        ' Same substitution and evaluation as ValidaformulaBool, but the formula passes only when
        ' IsNumeric accepts the evaluated text as a number under the current culture. An exception
        ' returns the Boolean default, False.
        Try
            espressione = sostituisciZeroVariabiliFormula(espressione)
            espressione = ValutaEspressione(espressione)
            If IsNumeric(espressione) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function


    ''' <summary>
    ''' Restituisce la image key in base al nome della competizione. Se la competizione ammette diversi nomi estesi, bisogna citarli tutti qui dentro chiamando questa funzione
    ''' </summary>
    ''' <param name="nomecompetizione"></param>
    ''' <returns></returns>
    Public Function GetImageKeyFromCompetition(nomecompetizione As String) As String
        ' Checks run in order, and the first match returns its key, so a broader pattern placed
        ' earlier wins over a narrower one placed later. All comparisons are on the lowercased
        ' name. A null name gives an empty key.
        Try
            If nomecompetizione Is Nothing Then Return ""
            If nomecompetizione.ToLower.Contains("champions league") Then Return "CHAMPIONS"
            If nomecompetizione.ToLower.Contains("europa league") Then Return "EULEAGUE"
            If nomecompetizione.ToLower.Contains("conmebol") Then Return "CONMEBOL"
            If nomecompetizione.ToLower.Contains("conference") Then Return "CONFERENCE"
            If nomecompetizione.ToLower.Contains("concacaf nations league") Then Return "CONCACAF"
            If nomecompetizione.ToLower.Contains("uefa youth league") Then Return "YOUTH_LEAGUE"
            If nomecompetizione.ToLower.Contains("the atlantic cup") Then Return "ATLANTIC_CUP"
            ' These checks run before the language-specific ones, so they apply whatever the
            ' language, except women's Nations League names handled by the language checks.
            If (nomecompetizione.ToLower.StartsWith("uefa - nations league") Or nomecompetizione.ToLower.StartsWith("uefa nations league")) And Not (nomecompetizione.ToLower.StartsWith("uefa nations league") And ((BTOptions.Generale.language = "it" And nomecompetizione.ToLower.Contains("donne")) Or (BTOptions.Generale.language = "en" And nomecompetizione.ToLower.Contains("women")))) Then Return "UEFANATIONS"
            If nomecompetizione.ToLower.StartsWith("fifa series") Then Return "FIFA_SERIES"
            ' Within each language the order of checks matters. For example, "europei femminili -
            ' qualificazione ..." must be tested before the general "europei" check, otherwise it
            ' would get EUROPEI instead of QUAL_EURO_FEM. A name matching none of the checks gives
            ' an empty key.
            If BTOptions.Generale.language = "it" Then
                If nomecompetizione.ToLower.StartsWith("europei femminili - qualificazione") Then Return "QUAL_EURO_FEM"
                If nomecompetizione.ToLower.Contains("mondiale per club") Then Return "CLUBWC"
                If nomecompetizione.ToLower.Contains("nazioni africane") Then Return "CAF"
                If nomecompetizione.ToLower.Contains("coppa d'asia") Then Return "COPPA_ASIA"
                If nomecompetizione.ToLower.Contains("coppa d'africa") Then Return "COPPA_AFRICA"
                If nomecompetizione.ToLower.Contains("uefa - qualificazioni europei, u21") Then Return "QUAL_EURO_U21"
                If nomecompetizione.ToLower.Contains("uefa - euro (qualificazioni)") Then Return "QUAL_EURO"
                If nomecompetizione.ToLower.Contains("coppa sudamericana") Then Return "COPASUD"
                If nomecompetizione.ToLower.Contains("amichevoli") Or nomecompetizione.ToLower.Contains("amichevole") Then Return "AMICHEVOLE"
                ' Only women's Nations League names reach this point, since the shared check above
                ' already returned UEFANATIONS for all other Nations League names.
                If nomecompetizione.ToLower.StartsWith("uefa nations league") And nomecompetizione.ToLower.Contains("donne") Then Return "UEFALEAGUEW"
                If nomecompetizione.ToLower.Contains("euro 2024") Then Return "EURO24"
                If nomecompetizione.ToLower.StartsWith("mondiali") Or nomecompetizione.ToLower.Contains("coppa del mondo") Then Return "WORLD"
                If nomecompetizione.ToLower.Contains("europei") Then Return "EUROPEI"
                Return ""
            ElseIf BTOptions.Generale.language = "en" Then
                If nomecompetizione.ToLower.Contains("friendly matches") Or nomecompetizione.ToLower.Contains("friendlies") Then Return "AMICHEVOLE"
                If nomecompetizione.ToLower.Contains("fifa club world cup") Then Return "CLUBWC"
                If nomecompetizione.ToLower.StartsWith("uefa nations league") And nomecompetizione.ToLower.Contains("women") Then Return "UEFALEAGUEW"
                If nomecompetizione.ToLower.StartsWith("uefa women's euro champ'ship qualifiers") And nomecompetizione.ToLower.Contains("women") Then Return "QUAL_EURO_FEM"
                If nomecompetizione.ToLower.Contains("uefa euro 2024") Then Return "EURO24"
                If nomecompetizione.ToLower.StartsWith("fifa world cup") Then Return "WORLD"
                If nomecompetizione.ToLower.Contains("fifa ladies world cup") Then Return "WORLD"
                If nomecompetizione.ToLower.StartsWith("uefa ladies u19 euro") Then Return "EUROPEI"
                If nomecompetizione.ToLower.StartsWith("uefa u19 euro") Then Return "EUROPEI"
                Return ""
            ElseIf BTOptions.Generale.language = "es" Then
                If nomecompetizione.ToLower.StartsWith("eurocopa uefa femenina - clasificación") Then Return "QUAL_EURO_FEM"

                If nomecompetizione.ToLower.Contains("amistosos") Then Return "AMICHEVOLE"
                If nomecompetizione.ToLower.Contains("eurocopa 2024") Then Return "EURO24"
                If nomecompetizione.ToLower.StartsWith("copa del mundo") Then Return "WORLD"
                Return ""
            End If
            ' Reached only when the language is not "it", "en" or "es".
            Return ""
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Restituisce il colore da applicare al valore inserito.
    ''' </summary>
    ''' <param name="WomValue"></param>
    ''' <returns></returns>
    Public Function getWOMColor(WomValue As Decimal) As System.Drawing.Color
        ' FormulaWom sets how the value is read. In mode 1 the sign decides the color. In mode 2,
        ' 100 is the midpoint: 120 gets the up color, 85 gets the down color, and 100 or any value
        ' at or below 0 gets the theme background. In mode 3 the colors are reversed around 50: 30
        ' gets the up color, 70 gets the down color, and 50 or any value at or below 0 gets the
        ' background. Any other mode, or an exception, returns the default Color.
        Try
            If BTOptions.Generale.FormulaWom = 1 Then
                If WomValue > 0 Then
                    Return BTOptions.Colori.COLOREWOMUP
                ElseIf WomValue < 0 Then
                    Return BTOptions.Colori.COLOREWOMDOWN
                Else
                    Return temaSelezionato.genericBG
                End If
            ElseIf BTOptions.Generale.FormulaWom = 2 Then
                If WomValue > 100 Then
                    Return BTOptions.Colori.COLOREWOMUP
                ElseIf WomValue < 100 And WomValue > 0 Then
                    Return BTOptions.Colori.COLOREWOMDOWN
                Else
                    Return temaSelezionato.genericBG
                End If
            ElseIf BTOptions.Generale.FormulaWom = 3 Then
                If WomValue < 50 And WomValue > 0 Then
                    Return BTOptions.Colori.COLOREWOMUP
                ElseIf WomValue > 50 Then
                    Return BTOptions.Colori.COLOREWOMDOWN
                Else
                    Return temaSelezionato.genericBG
                End If
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Function

    ''' <summary>
    ''' Scrive una linea in un file. Se il file non esiste lo crea, se esiste aggiunge in coda.
    ''' </summary>
    ''' <param name="testomsg"></param>
    ''' <param name="nomefile"></param>
    ''' <param name="conorario"></param>
    ''' <param name="errormsg"></param>
    ''' <returns></returns>
    Public Function ScriviMsgInFile(testomsg As String, nomefile As String, conorario As Boolean, ByRef errormsg As String) As Boolean
        ' Reports failure through errormsg and the return value rather than by throwing. On
        ' success errormsg is set to empty and True is returned; on exception it holds the
        ' exception message and False is returned.
        Try
            Dim logfile As IO.StreamWriter
            If IO.File.Exists(nomefile) Then
                logfile = IO.File.AppendText(nomefile)
            Else
                logfile = IO.File.CreateText(nomefile)
            End If

            ' The text is split only on the full vbNewLine sequence, so a line separated by a bare
            ' line feed stays inside one written line.
            Dim lista() As String = Split(testomsg, vbNewLine)
            If conorario Then
                ' Only the first line gets the millisecond timestamp plus two tabs; each following
                ' line gets four tabs, so it lines up under the message text instead of the time.
                logfile.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & vbTab & vbTab & lista(0))
                For x = 1 To lista.Length - 1
                    logfile.WriteLine(vbTab & vbTab & vbTab & vbTab & lista(x))
                Next
            Else
                For x = 0 To lista.Length - 1
                    logfile.WriteLine(lista(x))
                Next
            End If
            logfile.Close()
            logfile.Dispose()
            errormsg = ""
            Return True
        Catch ex As Exception
            errormsg = ex.Message
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restituisce l'abbreviazione del contatore, ad esempio 1°
    ''' </summary>
    ''' <param name="numero"></param>
    ''' <returns></returns>
    Public Function getAbbreviazContatore(numero As Integer) As String
        ' Returns an empty string for any language other than "it", "en" or "es", and also on
        ' exception.
        Try
            If BTOptions.Generale.language = "it" Then
                Return numero.ToString & "°"
            ElseIf BTOptions.Generale.language = "en" Then
                ' Numbers ending in 1, 2 and 3 take "st", "nd" and "rd", except 11 to 13. Every other number takes "th".
                Select Case If(numero Mod 100 >= 11 And numero Mod 100 <= 13, 0, numero Mod 10)
                    Case 1
                        Return numero.ToString & "st"
                    Case 2
                        Return numero.ToString & "nd"
                    Case 3
                        Return numero.ToString & "rd"
                    Case Else
                        Return numero.ToString & "th"
                End Select
            ElseIf BTOptions.Generale.language = "es" Then
                ' Only the exact numbers 1 and 3 get "er"; every other number, including 2, 21 and
                ' 23, gets "°".
                Select Case numero
                    Case 1
                        Return numero.ToString & "er"
                    Case 2
                        Return numero.ToString & "°"
                    Case 3
                        Return numero.ToString & "er"
                    Case Else
                        Return numero.ToString & "°"
                End Select
            Else
                Return ""
            End If
        Catch ex As Exception
            Dim metodo As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim nomeMetodo As String = String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
            Return ""
        End Try
    End Function

#End Region

End Module
