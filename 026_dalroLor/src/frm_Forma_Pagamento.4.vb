' Drives the enabled state of the payment-method form's fields and buttons, and runs the toolbar
' actions for report, edit, cancel and delete. Controla_Botoes is the hub: command 1 prepares a
' blank entry, 3 opens the shown record for editing, and 4 locks the form back into view mode, all
' gated by the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags in TbPermissoes. Alterar and Cancelar call
' it directly, and Excluir ends through Novo(2). Vetor_Dados_Anterior and Vetor_Dados_Atual keep
' screen snapshots between calls, so that command 4 can hand the before and after values to
' Grava_Vetor_Dados_Tela.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

#Region "Controle de Botoes"

    ''' <summary>
    ''' Only Comando values 1, 3 and 4 match a Case. Any other value changes nothing but the status
    ''' text. Habilita_Campo is called with 1 where editing is allowed and with 2 where it is not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the three rights, the form is locked whatever Comando is and the Select
            ' is skipped. btn_Cancelar keeps its current state.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    ' Without the insert right, the fields stay locked, but the form is still
                    ' reset to its blank-entry defaults below.
                    Case 1 ' Iniciar ou Cancelar Procedimentos

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Procedures.Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        Procedures.Configura_Campos(Me)

                        ' Resizing both arrays to one element resets the change history. For
                        ' example, ReDim (0) gives Length 1, so the next Case 4 fails its "> 1"
                        ' test and logs nothing for a new entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The day fields are turned off while entering and turned back on in Case
                        ' 4, which is the reverse of the other fields.
                        txt_NrDias.Enabled = False
                        txt_NrDias_Limite.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        Formata_Campos()

                        ' Index 1 is the default chosen for each of these four combos on a new
                        ' entry.
                        cmb_Exibir_Somente_Compra.SelectedIndex = 1
                        cmb_Exibir_Somente_Venda.SelectedIndex = 1
                        cmb_Calcular_Adicional_Primeira_Parcela.SelectedIndex = 1
                        cmb_Ativo.SelectedIndex = 1

                        ' X_Fluxograma_Situacoes decides whether the four budget-flow status
                        ' controls can be used. Case 3 repeats the same block.
                        If Not X_Fluxograma_Situacoes Then

                            txt_Status_Situacao_Fluxo_Orcamentos.Enabled = False
                            lbl_Status_Situacao_Fluxo_Orcamentos.Enabled = False
                            btn_Status_Situacao_Fluxo_Orcamentos.Enabled = False
                            lab_Status_Situacao_Fluxo_Orcamentos.Enabled = False

                        Else

                            txt_Status_Situacao_Fluxo_Orcamentos.Enabled = True
                            lbl_Status_Situacao_Fluxo_Orcamentos.Enabled = True
                            btn_Status_Situacao_Fluxo_Orcamentos.Enabled = True
                            lab_Status_Situacao_Fluxo_Orcamentos.Enabled = True

                        End If


                    ' If the user lacks X_ALTERAR, nothing changes and the buttons stay as they
                    ' were. The snapshot arrays are not touched, so the snapshot taken by the last
                    ' Case 4 survives until the next save.
                    Case 3 ' Alterar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            AtivarCampoQrCode()

                            Procedures.Configura_Campos(Me)

                            ' The delete button follows X_EXCLUIR on its own, apart from the edit
                            ' right.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                            If Not X_Fluxograma_Situacoes Then

                                txt_Status_Situacao_Fluxo_Orcamentos.Enabled = False
                                lbl_Status_Situacao_Fluxo_Orcamentos.Enabled = False
                                btn_Status_Situacao_Fluxo_Orcamentos.Enabled = False
                                lab_Status_Situacao_Fluxo_Orcamentos.Enabled = False

                            Else

                                txt_Status_Situacao_Fluxo_Orcamentos.Enabled = True
                                lbl_Status_Situacao_Fluxo_Orcamentos.Enabled = True
                                btn_Status_Situacao_Fluxo_Orcamentos.Enabled = True
                                lab_Status_Situacao_Fluxo_Orcamentos.Enabled = True

                            End If

                        End If

                    ' View state after a record is shown or saved. New and edit depend on their
                    ' rights, while save, delete and cancel are off.
                    Case 4

                        Procedures.Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            btn_Novo.Enabled = True

                        Else

                            btn_Novo.Enabled = False

                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            btn_Editar.Enabled = True

                        Else

                            btn_Editar.Enabled = False

                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        txt_NrDias.Enabled = True
                        txt_NrDias_Limite.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                        Formata_Campos()

                        ' The current screen values are captured. Differences are written for the
                        ' record code in lbl_Cod only when the earlier snapshot holds more than
                        ' one element, which a Case 1 reset never does.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Arrays are reference types, so the current snapshot object itself
                        ' becomes the baseline for the next Case 4 comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception

            ' Every handler in this file reports errors the same way, adding the failing method's
            ' name to the message.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botão Relatório"

    Private Sub Relatorio()

        Try

            ' A record with no numeric code is saved first. If it still has no code, the report is
            ' abandoned, because the filter below needs one.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Else

                ' An existing record open for editing (edit button off, user allowed to alter)
                ' gets an offer to save, so the report can reflect pending changes.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If

                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the shown record. For example, code 42 gives
            ' "{SEL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO} = 42".
            Variaveis.Ds_Formula_Relatorio = "{SEL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO} = " & lbl_Cod.Text

            Procedures.Centra_Relatorio("rel_FrPagto.lay",
                                        "RELAÇÃO DE CARTEIRAS CADASTRADAS.",
                                        "Relatório de Formas de Pagamento Cadastradas",
                                        Nothing, "", 0)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botão Alterar"

    Private Sub Alterar()

        Try

            ' Does nothing while btn_Editar is disabled, so the state set by Controla_Botoes also
            ' gates this routine.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botão Cancelar"

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database by putting its code in
            ' Variaveis.Codigo_Pesquisado and calling Localizar. This throws away the unsaved
            ' edits.
            If IsNumeric(lbl_Cod.Text) Then

                Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()

            Else

                ' An unsaved entry has nothing to reload, so the form goes back to a blank entry
                ' through Controla_Botoes(1).
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botão Excluir"

    Private Sub Excluir()

        Try

            ' Same guard as Alterar: deleting is only possible when Controla_Botoes has enabled
            ' the button.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Forma de Pagamento : " & txt_FrPagto.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = vbNo Then

                    Exit Sub

                End If

                Procedures.Loading_Inicia(False)

                ' The rows keyed on this CD_FORMA_PAGAMENTO are removed from the days table before
                ' the main record is deleted.
                Procedures.Deleta_RegTabela("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO", lbl_Cod.Text)

                Procedures.Deleta_Dados("TBL_FINANCEIRO_FORMAS_PAGAMENTO", "(CD_FORMA_PAGAMENTO = " & lbl_Cod.Text & ")")

            Else

                ' An unsaved entry has no rows to delete, so only a cancel confirmation is asked.
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = vbNo Then

                    Exit Sub

                End If

            End If

            ' Both branches end by resetting the form to a new entry.
            Novo(2)
            If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Passes the e-commerce combo's SelectedIndex straight to the repository, including -1 when
    ''' nothing is selected.
    ''' </summary>
    Private Function ValidarFormaPagamentoPadraoEcommerce() As Integer

        Return _repositorioFinanceiro.ObterCodigoFormaPagamentoPadraoEcommerce(cbxFormaPagamentoEcommerce.SelectedIndex)

    End Function

End Class
