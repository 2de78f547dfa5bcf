Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms

Public Class ControllerNotaTecnica
    Implements INotifyPropertyChanged

    Delegate Function NotaTecnicaDelegate() As Object

#Region "Propriedades privadas"

    Private WithEvents NotaTecnicaTimer As System.Windows.Forms.Timer
    Private WithEvents ConsultaNovasNotassTecnicaTimer As System.Windows.Forms.Timer

    Private Property NotaTecnicaThread As Thread


#End Region ' Propriedades privadas


#Region "Construtor da Classe"

    Public Sub New(TickValue As Integer)
        NotaTecnicaTimer = New System.Windows.Forms.Timer
        NotaTecnicaTimer.Interval = TickValue
    End Sub

#End Region ' Construtor da Classe

#Region "Propriedades "

    Private _Codigo_Usuario As Integer = -1
    Public Property Codigo_Usuario() As Integer
        Set(value As Integer)
            ' A value of -1 means signed out and always deactivates. Setting the same user again
            ' leaves Ativo unchanged, but UsuarioLogado still runs and, if active, rebuilds the
            ' feed.
            If value = -1 Then
                _Codigo_Usuario = value
                Me.Ativo = False
            ElseIf _Codigo_Usuario <> value Then
                _Codigo_Usuario = value
                If Variaveis.X_Permite_Ativar_Notas_Tecnicas Then Me.Ativo = True
            End If
            UsuarioLogado()
        End Set
        Get
            Return _Codigo_Usuario
        End Get
    End Property

    Private _Ativo As Boolean = False
    Public Property Ativo() As Boolean
        Set(value As Boolean)
            ' Acting only on a real change is what ends the loop with Codigo_Usuario, because
            ' AtivoNoSistema sets the user back to -1 and that setter sets Ativo again.
            If _Ativo <> value Then
                _Ativo = value
                Call AtivoNoSistema()
            End If
        End Set
        Get
            Return _Ativo
        End Get
    End Property

    Private _NotaTecnica As FeedNotaTecnica
    Public Property NotaTecnica() As FeedNotaTecnica
        Set(value As FeedNotaTecnica)
            _NotaTecnica = value
        End Set
        Get
            Return _NotaTecnica
        End Get
    End Property

    Private _Bloqueado As New Object()

    Public Property Bloqueado() As Object
        Set(value As Object)
            _Bloqueado = value
        End Set
        Get
            Return _Bloqueado
        End Get
    End Property

#End Region ' Propriedades 

#Region "Eventos"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub UsuarioLogado(Optional propertyName As String = Nothing, Optional Objeto As Object = Nothing)
        ' A null property name tells listeners that any property may have changed.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        Application.DoEvents()
        If Me.Ativo Then
            ' Each call gets a fresh feed and an immediate check, so the first check does not wait
            ' a full interval.
            NotaTecnica = New FeedNotaTecnica(Codigo_Usuario)
            ExecutarNotaTecnica()
            StartTimer()
        Else
            StopTimer()
        End If
    End Sub

    Private Sub AtivoNoSistema(Optional propertyName As String = Nothing, Optional Objeto As Object = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        If Not Me.Ativo Then Me.Codigo_Usuario = -1
    End Sub
#End Region ' Eventos


#Region "Timer Nota Tecnica"

    Private Sub StartTimer()
        NotaTecnicaTimer.Start()
        ' Ativo is already True by this point, so this assignment triggers nothing.
        Ativo = True
    End Sub
    Private Sub StopTimer()
        NotaTecnicaTimer.Stop()
        Ativo = False
    End Sub

    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so each check runs there.
    ''' </summary>
    Private Sub NotaTecnicaTimer_Tick() Handles NotaTecnicaTimer.Tick
        Application.DoEvents()
        ExecutarNotaTecnica()
    End Sub

    Private Sub ExecutarNotaTecnica()
        Try
            Application.DoEvents()

            If NotaTecnica.GravarNovasNotasTecnicas() Then
                ExibeNotasTecnicas()
            Else
                If NotaTecnica.NotasTecnicasNaoLidas() > 0 Then
                    ExibeNotasTecnicas()
                End If
            End If

        Catch ex As Exception
            ' The error is reported and swallowed, and the timer keeps ticking, so the next tick
            ' retries.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.GetType().FullName, Nothing)
        End Try
    End Sub

    Private Sub ExibeNotasTecnicas()
        ' An already open window is not reopened on every tick.
        If frm_Notas_Tecnicas.Visible Then Exit Sub
        Application.DoEvents()
        NotaTecnica.ObterNotasTecnicasUsuario()

    End Sub


#End Region ' Timer Nota Tecnica

End Class
