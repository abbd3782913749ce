' Registrazione degli errori intercettati nei Catch: ogni funzione scrive nel file di log del
' programma (ScriviLogFile, tag "Errore") e nella finestra di log debug.
Imports System.Reflection

''' <summary>
''' Every logging entry point goes through RegistraErrore, so the log file and the debug window get
''' the same text. Most overloads prefix the message with the method signature built by NomeMetodo.
''' LogError logs the full exception text instead of only the message, and BTLogWrite uses a
''' caller-supplied description in place of a method name.
''' </summary>
Public Module modLogErrori

    Private Sub RegistraErrore(ByVal testo As String)
        ScriviLogFile("Errore", testo, "")
        AddLogDebug(testo)
    End Sub

    ''' <summary>
    ''' Returns "" for Nothing, so LogError without a method gives a line starting with ": ".
    ''' Example: Foo(x As Integer) in Ns.Cls gives "Ns.Cls.Foo(System.Int32 x)".
    ''' </summary>
    Public Function NomeMetodo(ByVal metodo As MethodBase) As String
        If metodo Is Nothing Then Return ""
        Return String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Function

    Public Sub ErrHandler(ByVal ex As Exception, ByVal metodo As MethodBase)
        RegistraErrore(NomeMetodo(metodo) & ": " & ex.Message)
    End Sub

    Public Sub ErrorMsg(ByVal ex As Exception, ByVal metodo As MethodBase)
        RegistraErrore(NomeMetodo(metodo) & ": " & ex.Message)
    End Sub

    Public Sub RegistraErroreVB(ByVal ex As Exception, ByVal metodo As MethodBase)
        RegistraErrore(NomeMetodo(metodo) & ": " & ex.Message)
    End Sub

    Public Sub generaMessaggioVB(ByVal ex As Exception, ByVal metodo As MethodBase)
        RegistraErrore(NomeMetodo(metodo) & ": " & ex.Message)
    End Sub

    Public Sub LogError(ByVal ex As Exception, Optional ByVal metodo As MethodBase = Nothing)
        ' ex.ToString adds the exception type and stack trace, while the other overloads keep only
        ' ex.Message.
        RegistraErrore(NomeMetodo(metodo) & ": " & ex.ToString)
    End Sub

    Public Sub LogError(ByVal testo As String)
        RegistraErrore(testo)
    End Sub

    Public Sub Log(ByVal ex As Exception, ByVal metodo As MethodBase)
        RegistraErrore(NomeMetodo(metodo) & ": " & ex.Message)
    End Sub

    Public Sub Log(ByVal frame As StackFrame, ByVal ex As Exception)
        RegistraErrore(NomeMetodo(frame.GetMethod()) & ": " & ex.Message)
    End Sub

    Public Sub BTLogWrite(ByVal ex As Exception, ByVal descrizione As String)
        RegistraErrore(descrizione & ": " & ex.Message)
    End Sub

    ''' <summary>
    ''' Messaggio diagnostico: solo nella finestra di log debug.
    ''' </summary>
    Public Sub DMsg(ByVal testo As String)
        AddLogDebug(testo)
    End Sub

    Public Function formatta2decimali(ByVal valore As Decimal) As Decimal
        ' Math.Round on a Decimal rounds midpoints to even, so 2.345 gives 2.34 and 2.355 gives
        ' 2.36.
        Return Math.Round(valore, 2)
    End Function

End Module
