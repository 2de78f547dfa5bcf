''' <summary>
''' The message box of MsgBoxTimer: the message, an icon by MsgBoxTimerTipo and one button per
''' caption of the list (up to four). The button pressed closes the form with its number (1 to 4)
''' as the dialog result, which MsgBoxTimer reads as MsgBoxTimerBotao. With a Timer above zero the
''' form counts down that many seconds on the default button and then answers with it.
''' </summary>
Public Class frmMensagem
    Inherits System.Windows.Forms.Form

    Private ReadOnly _botaoPadrao As MsgBoxTimerBotao
    Private _segundosRestantes As Long
    Private ReadOnly _botoes As New List(Of Button)
    Private WithEvents tmr_Contagem As New System.Windows.Forms.Timer With {.Interval = 1000}
    Friend lbl_Mensagem As New Label With {.Name = "lbl_Mensagem", .AutoSize = False, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .Padding = New Padding(8)}
    Friend pic_Icone As New PictureBox With {.Name = "pic_Icone", .Dock = DockStyle.Left, .Width = 56, .SizeMode = PictureBoxSizeMode.CenterImage}

    Public Sub New(ByVal Titulo As String, ByVal Mensagem As String, ByVal ListaDescricaoBotoes As String(), ByVal TipoFormulario As MsgBoxTimerTipo,
                   ByVal BotaoPadrao As MsgBoxTimerBotao, ByVal Timer As Long)
        Me.Name = "frmMensagem"
        Me.Text = Titulo
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(460, 170)
        _botaoPadrao = BotaoPadrao
        _segundosRestantes = Timer

        lbl_Mensagem.Text = Mensagem
        Select Case TipoFormulario
            Case MsgBoxTimerTipo.Informacao : pic_Icone.Image = SystemIcons.Information.ToBitmap()
            Case MsgBoxTimerTipo.Interrogacao : pic_Icone.Image = SystemIcons.Question.ToBitmap()
            Case Else : pic_Icone.Image = SystemIcons.Warning.ToBitmap()
        End Select

        Dim Rodape As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 42, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(6)}
        Dim Descricoes As String() = If(ListaDescricaoBotoes, New String() {"OK"})
        For i As Integer = 0 To Math.Min(Descricoes.Length, 4) - 1
            Dim Botao As New Button With {.Name = "btn_Opcao" & (i + 1), .Text = Descricoes(i), .AutoSize = True, .MinimumSize = New Size(80, 28),
                                          .DialogResult = CType(i + 1, DialogResult), .Tag = Descricoes(i)}
            _botoes.Add(Botao)
        Next
        ' Right to left: the last button goes in first so the list reads left to right.
        For i As Integer = _botoes.Count - 1 To 0 Step -1
            Rodape.Controls.Add(_botoes(i))
        Next
        Me.Controls.Add(lbl_Mensagem)
        Me.Controls.Add(pic_Icone)
        Me.Controls.Add(Rodape)

        Dim Padrao As Button = Botao_Padrao()
        If Padrao IsNot Nothing Then
            Me.AcceptButton = Padrao
            Me.ActiveControl = Padrao
        End If
    End Sub

    ''' <summary>The button of BotaoPadrao (its number in the list); the first when out of range.</summary>
    Private Function Botao_Padrao() As Button
        If _botoes.Count = 0 Then Return Nothing
        Dim Indice As Integer = CInt(_botaoPadrao) - 1
        If Indice < 0 OrElse Indice >= _botoes.Count Then Indice = 0
        Return _botoes(Indice)
    End Function

    Private Sub frmMensagem_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _segundosRestantes > 0 AndAlso Botao_Padrao() IsNot Nothing Then
            Mostrar_Contagem()
            tmr_Contagem.Start()
        End If
    End Sub

    Private Sub Mostrar_Contagem()
        Dim Padrao As Button = Botao_Padrao()
        Padrao.Text = String.Format("{0} ({1})", Padrao.Tag, _segundosRestantes)
    End Sub

    Private Sub tmr_Contagem_Tick(sender As Object, e As EventArgs) Handles tmr_Contagem.Tick
        _segundosRestantes -= 1
        If _segundosRestantes <= 0 Then
            tmr_Contagem.Stop()
            Me.DialogResult = Botao_Padrao().DialogResult
            Me.Close()
        Else
            Mostrar_Contagem()
        End If
    End Sub

    Private Sub frmMensagem_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tmr_Contagem.Stop()
    End Sub

End Class
