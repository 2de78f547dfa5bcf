' Asks a second user for their code and password, and grants an authorization only if that user's
' permissions for the AutorizacaoPermissao form include Excluir. The result is passed out through
' the shared flag X_Autorizou_Permissao. Shown and Cancelar reset the flag to False, and only a
' successful check in Autorizar sets it to True before closing. Empty-field errors are kept in the
' main form's ErrorProvider: Autorizar sets them, and the Validating handlers set or clear them as
' focus leaves each box.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Entities.Usuarios.[Enum]
Imports Mivorio.Empresarial.Negocios.Usuarios

Public Class frm_Autorizar_Permissoes
    Private Sub frm_Autorizar_Permissoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)

    End Sub
    ''' <summary>
    ''' Starts each new form in the unauthorized state, so closing by any path other than a
    ''' successful Autorizar leaves the flag False.
    ''' </summary>
    Private Sub frm_Autorizar_Permissoes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '---------------------------------------------------------------------------------------------------------------
        ' Inicializo a Variável
        X_Autorizou_Permissao = False
    End Sub
    Private Sub cmd_Cancelar_Click(sender As Object, e As EventArgs) Handles cmd_Cancelar.Click
        '------------------------------------------------------------------------------------------------------
        ' Inicializo a Variável
        X_Autorizou_Permissao = False
        '------------------------------------------------------------------------------------------------------
        Close()
    End Sub

    Private Sub cmd_Confirmar_Click(sender As Object, e As EventArgs) Handles cmd_Confirmar.Click
        Try
            Autorizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Usuario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Usuario.KeyPress
        ' Swallows the comma so it never reaches the user code box.
        If e.KeyChar = "," Then e.Handled = True
    End Sub
    Private Sub Autorizar()
        Try
            ' These checks only mark errors, never clear them. Verifica_ErrorProvider then sees
            ' them along with any left by the Validating handlers, which are the only place an
            ' icon is removed.
            If txt_Usuario.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Código do Usuário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '------------------------------------------------------------------------------------------------------------
            If txt_Senha.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Código do Senha é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '------------------------------------------------------------------------------------------------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Else

                ' Credentials are checked through a service built with Codigo_Usuario. If
                ' ValidarUsuario throws, the Catch below reports it and the flag is left
                ' unchanged.
                Dim contexto = RepositorioBaseEmpresarial.ObterInstancia()

                Dim usuarioNegocios As New ControleMenusServico(contexto, Codigo_Usuario)

                usuarioNegocios.ValidarUsuario(txt_Usuario.Text, txt_Senha.Text)
                '------------------------------------------------------------------------------------------------------------
                Dim IPermissoes As IPermissoes = usuarioNegocios.ObterPermissaoUsuarioPorFormulario(FormularioUsuarioEnum.AutorizacaoPermissao)

                '------------------------------------------------------------------------------------------------------------
                If IsNothing(IPermissoes) Then
                    Exit Sub
                Else

                    ' The authorization rests on the Excluir right for this form. For example, a
                    ' user whose permissions have Excluir = False sees the message, and the form
                    ' stays open for another attempt.
                    If Not IPermissoes.Excluir Then
                        MsgBox("Usuário sem Permissão para excluir Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        txt_Usuario.Focus()
                    Else
                        ' Set before Close so any code that reacts to the form closing already
                        ' sees True.
                        X_Autorizou_Permissao = True
                        Close()
                    End If

                End If

            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs as focus leaves the box. Passing an empty message clears the icon, which lets
    ''' Autorizar's error check pass once the field is filled.
    ''' </summary>
    Private Sub txt_Usuario_Validating(sender As Object, e As CancelEventArgs) Handles txt_Usuario.Validating
        Try
            If txt_Usuario.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Código do Usuário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Senha_Validating(sender As Object, e As CancelEventArgs) Handles txt_Senha.Validating
        Try
            If txt_Senha.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Código do Senha é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
