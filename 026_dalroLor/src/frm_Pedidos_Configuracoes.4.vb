' Drives the enabled state of the order-configuration form and the actions behind its buttons,
' based on the user's permission record TbPermissoes. Controla_Botoes takes a mode code (1 new, 3
' edit, 4 read-only display) and enables fields and buttons to match. Mode 4 also snapshots the
' screen values and passes them, together with the previous snapshot, to Grava_Vetor_Dados_Tela.
' Relatorio, Alterar, Cancelar and Excluir reach it either directly or through Gravar, Localizar
' and Novo. The two snapshot arrays are therefore shared state, and their contents depend on which
' mode ran last.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDb
Imports System.Math

Partial Public Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando is handled only for 1, 3 and 4. Any other value skips the Select and only updates
    ''' the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the user has none of the include, delete or alter rights, the form is locked
            ' whatever Comando is. btn_Cancelar is left untouched on this path.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then ' Verifica se o usuario tem permissao para acessar essa tela
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 ' Novo

                        ' Without include rights, the new mode still clears the snapshots and
                        ' navigation buttons, but every field stays locked.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then ' Inclusao
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both arrays to one element makes the next mode 4 call see
                        ' Vetor_Dados_Anterior.Length = 1. That call then skips
                        ' Grava_Vetor_Dados_Tela, so loading a freshly created record is not
                        ' treated as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' New records start with the restrictions group disabled. The two combos
                        ' below get index 1 as their default choice.
                        gb_Restricoes.Enabled = False

                        cmb_Permitir_Faturar_PD_OP_Pendente.SelectedIndex = 1
                        cmbEnviaBloqueio.SelectedIndex = 1


                        ' When X_Controle_por_Almoxarifado is 1, the warehouse field and its
                        ' lookup controls are always open. For any other value they are closed on
                        ' a new record.
                        If X_Controle_por_Almoxarifado = 1 Then
                            txt_Almoxarifado.Enabled = True
                            lbl_Almoxarifado.Enabled = True
                            btn_Almoxarifado.Enabled = True
                            lkb_Almoxarifado.Enabled = True

                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lkb_Almoxarifado.Enabled = False

                        End If

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Editar
                        ' Without alter rights, edit mode changes nothing and the form keeps its
                        ' current state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then ' Alterar
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            ' The restrictions group is disabled only when the first option is
                            ' selected. Otherwise it keeps whatever state it already had.
                            If cmb_Restricoes.SelectedIndex = 0 Then
                                gb_Restricoes.Enabled = False
                            End If

                            If X_Controle_por_Almoxarifado = 1 Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lkb_Almoxarifado.Enabled = True

                            Else

                                ' With warehouse control off, the warehouse controls still open if
                                ' the record already holds a numeric warehouse code, so that value
                                ' stays reachable. An empty or non-numeric text keeps them closed.
                                If IsNumeric(txt_Almoxarifado.Text) = True Then

                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    lkb_Almoxarifado.Enabled = True

                                Else
                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    lkb_Almoxarifado.Enabled = False

                                End If
                            End If

                        End If

                    Case 4
                        ' Display mode locks all fields. Novo and Editar then follow their own
                        ' permission flags, while Salvar, Excluir and Cancelar are always
                        ' disabled.
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then ' Inclusao
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then ' Alterar
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after the controls are set, capturing the values
                        ' of the record just shown or saved.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A length above 1 means an earlier display-mode call stored real data.
                        ' For example, after mode 1 the length is 1 and nothing is written.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_PEDIDOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' This snapshot becomes the baseline that the next mode 4 call compares
                        ' against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Relatorio()
        Try
            ' An empty or non-numeric code means the record has never been saved, so it is saved
            ' first. If lbl_Cod is still not numeric afterwards, the save produced no code and the
            ' report is skipped through Sair.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    GoTo Sair
                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Editar is disabled while the record is in edit mode (Case 3 disables it), so
                    ' a user with alter rights is offered a save before printing.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Call Gravar(0)

                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the current configuration code, which is numeric by this
            ' point.
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_PEDIDOS.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)

Sair:
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try
    End Sub

    Private Sub Alterar()
        Try

            ' Acts only while Editar is enabled, so entering edit mode follows the rights applied
            ' by display mode.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try
    End Sub

    Private Sub Cancelar()
        Try

            ' A saved record is reloaded through Localizar using Codigo_Pesquisado, discarding
            ' unsaved edits. An unsaved one has its fields reset and the form returns to new mode.
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try
    End Sub

    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A saved record is deleted only after a confirmation whose default button is No. For
            ' an unsaved record, the user is only asked to confirm discarding it.
            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONFIGURACOES_PEDIDOS", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both confirmed paths finish by clearing the form through Novo and focusing the
            ' company field when it is enabled.
            Call Novo(2)
            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try
    End Sub

End Class
