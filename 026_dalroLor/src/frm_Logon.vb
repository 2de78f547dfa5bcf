Imports System.Reflection
Imports Mivorio.Empresarial.Design.ViewModels.Login

''' <summary>
''' The logon after a logoff: the connection (of conexao.xml), user and password are checked by the
''' same LoginViewModel the start-up login screen uses; a good logon loads the user's session
''' (IntegracaoLogin.IntegrarDados, as frm_Principal does at start) and opens the company
''' selection, which hides this screen. Giving up ends the program, as giving up the start-up login.
''' </summary>
Public Class frm_Logon
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmb_Conexao As New ComboBox With {.Name = "cmb_Conexao", .Width = 250, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txt_Usuario As New TextBox With {.Name = "txt_Usuario", .Width = 250, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_Senha As New TextBox With {.Name = "txt_Senha", .Width = 250, .UseSystemPasswordChar = True}
    Friend WithEvents lbl_Mensagem As New Label With {.Name = "lbl_Mensagem", .AutoSize = True, .ForeColor = Color.Red}
    Friend WithEvents btn_Entrar As New Button With {.Name = "btn_Entrar", .Text = "Entrar", .AutoSize = True}
    Friend WithEvents btn_Cancelar As New Button With {.Name = "btn_Cancelar", .Text = "Cancelar", .AutoSize = True}

    Private Login As LoginViewModel

    Public Sub New()
        Me.Name = "frm_Logon"
        Me.Text = "Logon"
        Me.ClientSize = New Size(460, 200)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.AcceptButton = btn_Entrar
        Me.CancelButton = btn_Cancelar
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Conexão", cmb_Conexao)
        Linha_Tela(Campos, "Usuário", txt_Usuario)
        Linha_Tela(Campos, "Senha", txt_Senha)
        Linha_Tela(Campos, "", btn_Entrar, btn_Cancelar)
        Linha_Tela(Campos, "", lbl_Mensagem)
    End Sub

    Private Sub frm_Logon_Load(sender As Object, e As EventArgs) Handles Me.Load
        Login = New LoginViewModel(Mivorio.Empresarial.Entities.Padroes.Enum.Sistema.Empresarial,
                                   $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}.{My.Application.Info.Version.Revision}")
        cmb_Conexao.Items.Clear()
        For Each Conexao In Login.Conexoes
            cmb_Conexao.Items.Add(Conexao.Nome)
        Next
        If cmb_Conexao.Items.Count > 0 Then cmb_Conexao.SelectedIndex = Math.Max(0, cmb_Conexao.Items.IndexOf(If(NomeConexaoSelecionada, "")))
        txt_Senha.Text = ""
        lbl_Mensagem.Text = ""
    End Sub

    Private Async Sub btn_Entrar_Click(sender As Object, e As EventArgs) Handles btn_Entrar.Click
        Try
            Login.ConexaoSelecionada = If(cmb_Conexao.SelectedIndex < 0, Nothing, Login.Conexoes(cmb_Conexao.SelectedIndex))
            Login.Login = txt_Usuario.Text
            If Not Await Login.Entrar(txt_Senha.Text) Then
                lbl_Mensagem.Text = Login.Mensagem
                Exit Sub
            End If
            NomeConexaoSelecionada = cmb_Conexao.Text
            Call New IntegracaoLogin().IntegrarDados(Login.DadosLoginRealizado)
            Centra_Pesquisa_Sem_Maximizar(frm_Empresa_Selecao)
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        frm_Principal.Close()
        End
    End Sub

End Class
