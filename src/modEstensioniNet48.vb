' Estensioni usate dal programma che .NET Framework 4.8 non ha: Enumerable.TakeLast (arrivata
' con .NET Core 2.0), HttpContent.ReadAsStreamAsync con il token di annullamento (arrivata con
' .NET 5) e MethodBase.GetFullName (il nome completo del metodo per i log degli errori).
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Module modEstensioniNet48

    ''' <summary>
    ''' Gli ultimi <paramref name="quanti"/> elementi della sequenza (tutti se sono di meno), come
    ''' Enumerable.TakeLast.
    ''' </summary>
    <Extension>
    Public Function TakeLast(Of T)(sorgente As IEnumerable(Of T), quanti As Integer) As IEnumerable(Of T)
        Dim lista As List(Of T) = sorgente.ToList()
        Return lista.Skip(Math.Max(0, lista.Count - quanti))
    End Function

    ''' <summary>
    ''' Il contenuto come flusso, come HttpContent.ReadAsStreamAsync(CancellationToken): un token già
    ''' annullato fa fallire la lettura prima di iniziarla.
    ''' </summary>
    <Extension>
    Public Function ReadAsStreamAsync(contenuto As HttpContent, token As Threading.CancellationToken) As Task(Of IO.Stream)
        token.ThrowIfCancellationRequested()
        Return contenuto.ReadAsStreamAsync()
    End Function

    ''' <summary>
    ''' Tipo.Metodo(parametri) del metodo, nella stessa forma che i blocchi Catch del programma
    ''' compongono con String.Format.
    ''' </summary>
    <Extension>
    Public Function GetFullName(metodo As MethodBase) As String
        Return String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
    End Function

End Module
