' Handles Enter in txt_OBS: a numeric lbl_ID.Text chooses between calling Gravar(0) directly and
' asking for confirmation first, gated by the X_ALTERAR permission field and btn_Editar's state.
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Windows.Forms

Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

#Region "Variaveis de Atributos"
#End Region

#Region "Eventos dos Controles"
#End Region

#Region "Eventos Proprios do Form"
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Keys with exactly Ctrl held, Ctrl+Enter included, skip this handler and reach the
            ' text box unchanged.
            If e.Modifiers = Keys.Control Then Return

            If e.KeyCode = Keys.Enter Then
                ' Suppressing stops the Enter from being typed into txt_OBS.
                e.SuppressKeyPress = True

                'Esta VAZIO
                If Not IsNumeric(lbl_ID.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_ID.Text) Then Exit Sub
                    'Esta preenchido
                Else
                    'Esta usando assim , ja que caso contrario teria que ativar o campo OBS para aceitar KeyDownEnter
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        ' The prompt defaults to No, so a repeated Enter keystroke doesn't confirm
                        ' the save.
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Reflection appends this handler's name to the error text passed to Trata_Erros.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas e Funcoes"
#End Region
End Class
