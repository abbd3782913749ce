' Sostituto in stubs/ dei server di Betfair (login, JSON-RPC scommesse e account, stream), su 127.0.0.1.
Module Program
    Sub Main(args As String())
    End Sub
End Module
