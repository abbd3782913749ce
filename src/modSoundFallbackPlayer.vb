' Riproduzione dei suoni wav del programma (System.Media) senza fermare il chiamante.
Imports System.Media

Public Module modSoundFallbackPlayer

    ''' <summary>
    ''' Avvia il file wav e ritorna subito; un file mancante o non riproducibile viene ignorato.
    ''' </summary>
    Public Sub PlayWavAsync(ByVal percorsofile As String)
        Task.Run(Sub()
                     Try
                         Using player As New SoundPlayer(percorsofile)
                             player.PlaySync()
                         End Using
                     Catch ex As Exception
                     End Try
                 End Sub)
    End Sub

End Module
