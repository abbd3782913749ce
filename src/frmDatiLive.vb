' Keeps the form alive: a close request hides it and is cancelled, so the same instance can be
' shown again; dark styling is applied at construction.
Imports System.ComponentModel

Public Class frmdatilive
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        If GLOB_ISTEMASCURO = True Then
            modDark.UseImmersiveDarkMode(Me.Handle, True)
            modOpzioni.ApplicaSchemaColori(Me, Controls)
        End If

    End Sub

    Private Sub frmdatilive_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Me.Hide()
        e.Cancel = True
    End Sub

End Class
