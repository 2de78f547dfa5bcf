' Lets the signed-in user change their own password. The three password boxes are checked first.
' The typed current password is then ciphered and compared with the value stored for
' Codigo_Usuario, and on a match the new password is ciphered and written back with a
' parameterized UPDATE. The encryption service is built in Load and must exist before Confirmar
' runs Alterar_Senha. Field errors are set on frm_Principal's ErrorProvider by the Validating and
' KeyPress handlers and by Alterar_Senha, so they all share that one provider. The form closes
' only after a successful save or on Cancelar.
Imports dalroLor.ConexaoBd
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports Mivorio.Empresarial.Bibliotecas.Criptografias

Public Class frm_Usuarios_Alterar_Senha
    ''' <summary>
    ''' Created once in Load and used by Alterar_Senha for both the comparison cipher and the
    ''' new-password cipher. It stays Nothing if construction throws in Load, and the Cifra calls
    ''' then fail into the outer Catch.
    ''' </summary>
    Private _criptografia As CriptografiaServico


    ' Objetivo: Alterar a Senha do Usuário
    Private Sub Alterar_Senha()
        Try
            ' Verifica se os Dados de Login e Senha do Usuário Foram Colocados
            If Trim(txt_Senha_Atual.Text) = "" Then
                ' The four checks run in sequence without stopping, so several fields can be
                ' flagged at once before the single decision below.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Atual, "Senha Atual deve ser Informada.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Senha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Nova Senha deve ser Informada.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Senha_Repete.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Confirmação de Senha deve ser Informada.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Compared without Trim, so "abc " and "abc" count as different. This repeats the
            ' Validating check because the new password may have been edited after the
            ' confirmation box was left.
            If txt_Senha_Repete.Text <> txt_Senha.Text Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Senha de Confirmação não confere com a Nova Senha.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Only here does the routine stop on errors, and messages left by the Validating and
            ' KeyPress handlers take part too. 48 + 0 is the exclamation icon with an OK button.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48 + 0, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' Answering No leaves the form open with the typed values intact.
            If MsgBox("CONFIRMA ALTERAR SENHA?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Dim Reg As New ADODB.Recordset
            Dim sSql As String = ""
            Dim Grava As Boolean = False

            ' DoEvents lets the status bar repaint before the blocking database read.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Usuário."
            Application.DoEvents()

            With Reg
                .ActiveConnection = CnBanco
                ' A client-side cursor is set so that RecordCount below holds the actual row count
                ' rather than -1.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The row is picked by Codigo_Usuario, a value held outside this form, and only
                ' DS_SENHA is read afterwards.
                sSql = "SELECT CD_CODUSUARIO, DS_LOGIN, DS_SENHA, DS_USUARIO " _
                    & "FROM DBO.TBL_USUARIOS WHERE (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Reg, sSql)
                sSql = String.Empty

                Try
                ' No row found means no message and no change: Grava stays False and the form
                ' stays open.
                If .RecordCount > 0 Then
                    ' The typed current password goes through the same Cifra as the new one, so a
                    ' match needs the stored value to be in that ciphered form. On a mismatch,
                    ' focus returns to the current password box and nothing is written.
                    If .Fields("DS_SENHA").Value <> _criptografia.Cifra(txt_Senha_Atual.Text) Then
                        MsgBox("SENHA DO USUÁRIO INVÁLIDA!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        txt_Senha_Atual.Focus()
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Senha do Usuário."
                        Application.DoEvents()

                        Dim sSenhaNova As String = _criptografia.Cifra(txt_Senha.Text)
                        Dim Cmd As New ADODB.Command
                        Cmd.ActiveConnection = CnBanco
                        Cmd.CommandText = "UPDATE DBO.TBL_USUARIOS SET DS_SENHA = ? WHERE (CD_CODUSUARIO = ?)"
                        ' An ADO varchar parameter needs a positive size, so the cipher's length
                        ' is used with a floor of 1: a 24-character cipher gets size 24, and an
                        ' empty one gets size 1.
                        Cmd.Parameters.Append(Cmd.CreateParameter("DS_SENHA", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(sSenhaNova)), sSenhaNova))
                        ' Integer parameters take their size from the type, so 0 is passed.
                        Cmd.Parameters.Append(Cmd.CreateParameter("CD_CODUSUARIO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, Codigo_Usuario))
                        Cmd.Execute()
                        ' Set only after Execute returns. If the UPDATE throws, the Finally still
                        ' closes the recordset and the outer Catch reports the error.
                        Grava = True
                    End If
                End If

                Finally
                    ' Runs on every path through the inner block, including the wrong-password
                    ' branch.
                    Fechar_Recordset(Reg)
                End Try
            End With

            Reg = Nothing

            ' Success closes the form; every other outcome leaves it open.
            If Grava = True Then
                MsgBox("SENHA ALTERADA COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
                Me.Close()
            End If


        Catch Ex As Exception
            ' Errors are reported with this method's name and the form name, and the form stays
            ' open without a success message.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' A form-level KeyPress only receives keys while the form's KeyPreview is on. Enter_Tab is
    ''' handed the event so Enter can move between fields.
    ''' </summary>
    Private Sub frm_Usuarios_Alterar_Senha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Objetivo: Percorrer os Objetos da Tela com a Tecla <ENTER>

        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frm_Usuarios_Alterar_Senha_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Done in Load so the service exists before the Confirmar button can be used.
            _criptografia = New CriptografiaServico()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub cmd_Confirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Confirmar.Click
        Try
            ' Alterar_Senha has its own Catch, so this one only sees errors raised outside it.
            Call Alterar_Senha()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub cmd_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cancelar.Click
        ' Closes without saving anything.
        Me.Close()

    End Sub

    Private Sub txt_Senha_Atual_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha_Atual.GotFocus
        ' ComFocus and SemFocus are called in pairs for each password box, on entering and on
        ' leaving it.
        Call ComFocus(Me, txt_Senha_Atual, "Senha Atual.", 0)
    End Sub

    Private Sub txt_Senha_Atual_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Senha_Atual.KeyPress
        ' KeyPress fires before the pressed character is added, so a box already holding 10 or
        ' more characters is cut to its first 9 and flagged. Below that, the flag is cleared on
        ' each key.
        If txt_Senha_Atual.Text.Length > 9 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Atual, "Máximo Permitido 10 Caracteres.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            txt_Senha_Atual.Text = txt_Senha_Atual.Text.Substring(0, 9)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Atual, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Senha_Atual_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha_Atual.LostFocus
        Call SemFocus(Me, txt_Senha_Atual, 1)
    End Sub

    Private Sub txt_Senha_Atual_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha_Atual.Validating
        Try
            ' Validating runs when focus leaves the box. A blank value sets the error, and
            ' anything else clears it with an empty message.
            If Trim(txt_Senha_Atual.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Atual, "O Número da Senha de Confirmação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Atual, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Senha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.GotFocus
        Call ComFocus(Me, txt_Senha, "Digite sua Senha.", 0)
    End Sub

    Private Sub txt_Senha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.LostFocus
        Call SemFocus(Me, txt_Senha, 1)
    End Sub

    Private Sub txt_Senha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha.Validating
        Try
            ' Same rule as the current password box: blank sets the error, otherwise it is
            ' cleared.
            If Trim(txt_Senha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "O Número da Senha de Confirmação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Senha_Repete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha_Repete.GotFocus
        Call ComFocus(Me, txt_Senha_Repete, "Repita a Senha para Confirmar.", 0)
    End Sub

    Private Sub txt_Senha_Repete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha_Repete.LostFocus
        Call SemFocus(Me, txt_Senha_Repete, 1)
    End Sub

    Private Sub txt_Senha_Repete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha_Repete.Validating
        Try
            If Trim(txt_Senha_Repete.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "O Número da Senha de Confirmação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' Checked only when the confirmation is not blank, against the new password as it
                ' stands at that moment.
                If txt_Senha_Repete.Text <> txt_Senha.Text Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Senha de Confirmação não confere com a Senha.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Usuarios_Alterar_Senha_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub txt_Senha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Senha.KeyPress
        ' Same length cut as the current password box: from 10 characters on, the text is trimmed
        ' to 9 before the key is handled.
        If txt_Senha.Text.Length > 9 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Máximo Permitido 10 Caracteres.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            txt_Senha.Text = txt_Senha.Text.Substring(0, 9)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Senha_Repete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Senha_Repete.KeyPress
        ' Same length cut and flag clearing as the other two password boxes.
        If txt_Senha_Repete.Text.Length > 9 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Máximo Permitido 10 Caracteres.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            txt_Senha_Repete.Text = txt_Senha_Repete.Text.Substring(0, 9)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
End Class
