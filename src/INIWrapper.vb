' Lettura e scrittura dei file INI del programma in codice gestito: [sezione], chiave=valore,
' righe che iniziano con ";" come commenti; sezioni e chiavi senza distinzione di maiuscole.
Imports System.IO
Imports System.Text

Public Class INIWrapper

    ''' <summary>
    ''' Il valore della chiave, oppure "" se il file, la sezione o la chiave non esistono.
    ''' </summary>
    Public Shared Function GetINIValue(ByVal nomefile As String, ByVal sezione As String, ByVal chiave As String) As String
        If Not File.Exists(nomefile) Then Return ""
        Dim insezione As Boolean = False
        For Each riga As String In File.ReadAllLines(nomefile, Encoding.Default)
            Dim r As String = riga.Trim
            If r.StartsWith("[") AndAlso r.EndsWith("]") Then
                insezione = String.Equals(r.Substring(1, r.Length - 2).Trim, sezione, StringComparison.OrdinalIgnoreCase)
            ElseIf insezione AndAlso Not r.StartsWith(";") Then
                Dim p As Integer = r.IndexOf("="c)
                If p > 0 AndAlso String.Equals(r.Substring(0, p).Trim, chiave, StringComparison.OrdinalIgnoreCase) Then
                    Return r.Substring(p + 1).Trim
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Scrive la chiave: sostituisce la riga esistente, altrimenti la aggiunge in fondo alla sezione,
    ''' creando la sezione e il file se mancano.
    ''' </summary>
    Public Shared Sub WriteINIValue(ByVal nomefile As String, ByVal sezione As String, ByVal chiave As String, ByVal valore As String)
        Dim righe As New List(Of String)
        If File.Exists(nomefile) Then righe.AddRange(File.ReadAllLines(nomefile, Encoding.Default))

        Dim inizio As Integer = -1
        Dim fine As Integer = righe.Count
        For i As Integer = 0 To righe.Count - 1
            Dim r As String = righe(i).Trim
            If r.StartsWith("[") AndAlso r.EndsWith("]") Then
                If inizio >= 0 Then
                    fine = i
                    Exit For
                End If
                If String.Equals(r.Substring(1, r.Length - 2).Trim, sezione, StringComparison.OrdinalIgnoreCase) Then inizio = i
            ElseIf inizio >= 0 AndAlso Not r.StartsWith(";") Then
                Dim p As Integer = r.IndexOf("="c)
                If p > 0 AndAlso String.Equals(r.Substring(0, p).Trim, chiave, StringComparison.OrdinalIgnoreCase) Then
                    righe(i) = chiave & "=" & valore
                    File.WriteAllLines(nomefile, righe, Encoding.Default)
                    Exit Sub
                End If
            End If
        Next

        If inizio < 0 Then
            righe.Add("[" & sezione & "]")
            righe.Add(chiave & "=" & valore)
        Else
            ' la nuova chiave va dopo l'ultima riga non vuota della sezione
            Dim pos As Integer = fine
            While pos - 1 > inizio AndAlso righe(pos - 1).Trim = ""
                pos -= 1
            End While
            righe.Insert(pos, chiave & "=" & valore)
        End If
        File.WriteAllLines(nomefile, righe, Encoding.Default)
    End Sub

End Class
