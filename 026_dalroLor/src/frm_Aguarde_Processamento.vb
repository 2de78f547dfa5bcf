' Waiting dialog that keeps a Task passed to its constructor and runs it only when IniciarFuncao
' is called; closing the form disposes it.
Imports System.ComponentModel
Imports System.Threading.Tasks

Public Class frm_Aguarde_Processamento

    Private _funcaoExecutar As Task = Nothing

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub New(funcaoExecutar As Task)

        InitializeComponent()

        Me._funcaoExecutar = funcaoExecutar

    End Sub

    Private Sub frm_Aguarde_Processamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            MyBase.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Time_Tick(sender As Object, e As EventArgs) Handles Time.Tick
        Try

        Catch ex As Exception

        End Try
    End Sub

    Public Sub IniciarFuncao()

        If Me._funcaoExecutar IsNot Nothing Then

            ' Start is called only for a task still in the Created state, so a second call, or a
            ' task passed in already running, is left alone instead of raising an error.
            If Me._funcaoExecutar.Status = TaskStatus.Created Then

                ' Iniciar função a ser executada em paralelo...
                '--------------------------------------------------

                Me._funcaoExecutar.Start()

            End If

        End If

    End Sub

End Class
