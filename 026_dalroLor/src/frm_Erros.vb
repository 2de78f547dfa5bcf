''' <summary>
''' Error window of Trata_Erros: the message it composed in txt_Erro, the screen the error came
''' from (frm_Nome) in the title, and, when Trata_Erros handed over the exception, its stack under
''' "Detalhes". The message can be copied to the clipboard for support.
''' </summary>
Public Class frm_Erros
    Inherits System.Windows.Forms.Form

    ''' <summary>The exception behind the message, set by Trata_Erros only when it carries a stack trace.</summary>
    Public exception As Exception

    Friend WithEvents txt_Erro As New TextBox With {.Name = "txt_Erro", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
        .Dock = DockStyle.Fill, .BackColor = SystemColors.Window}
    Friend WithEvents pnl_Botoes As New Panel With {.Name = "pnl_Botoes", .Dock = DockStyle.Bottom, .Height = 36}
    Friend WithEvents btn_OK As New Button With {.Name = "btn_OK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(8, 6), .Width = 90}
    Friend WithEvents btn_Copiar As New Button With {.Name = "btn_Copiar", .Text = "Copiar", .Location = New Point(104, 6), .Width = 90}
    Friend WithEvents btn_Detalhes As New Button With {.Name = "btn_Detalhes", .Text = "Detalhes", .Location = New Point(200, 6), .Width = 90}

    Public Sub New()
        Me.Name = "frm_Erros"
        Me.Text = "Erro"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(640, 320)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AcceptButton = btn_OK
        pnl_Botoes.Controls.AddRange(New Control() {btn_OK, btn_Copiar, btn_Detalhes})
        Controls.AddRange(New Control() {txt_Erro, pnl_Botoes})
    End Sub

    Private Sub frm_Erros_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Text = If(String.IsNullOrEmpty(frm_Nome), "Erro", "Erro - " & frm_Nome)
        btn_Detalhes.Enabled = exception IsNot Nothing
        txt_Erro.SelectionLength = 0
        btn_OK.Focus()
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Clipboard.SetText(txt_Erro.Text)
    End Sub

    Private Sub btn_Detalhes_Click(sender As Object, e As EventArgs) Handles btn_Detalhes.Click
        txt_Erro.AppendText(vbNewLine & vbNewLine & exception.ToString())
        btn_Detalhes.Enabled = False
    End Sub

    Private Sub frm_Erros_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        exception = Nothing
    End Sub

End Class
