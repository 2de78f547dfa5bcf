' Manages the lifecycle of one accounts-payable title on this form. Controla_Botoes moves the
' screen between three states, new (1), edit (3) and saved (4), using the permission flags in
' TbPermissoes. Alterar, Excluir, Cancelar and Relatorio check their own preconditions and then
' either call into that state machine or act on the stored record. The record key is lbl_Cod.Text,
' and a numeric value there means the record already exists. Vetor_Dados_Anterior and
' Vetor_Dados_Atual hold snapshots of the screen so that saves can be compared against the
' previous state.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    ''' <summary>Manipula os botões de comando da Barra de Navegação, alterando a condição deste.</summary>
    ''' <param name="Comando">1 - Incluir, 3 - Alterar, 4 - Salvar</param>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Every public action on this form funnels through this method. Errors are passed to
        ' Trata_Erros together with the method name instead of being rethrown.
        Try
            With frm_Principal
                .st_Status.Text = "Aguarde... Configurando Menu."
                Application.DoEvents()
            End With
            ' When the user has none of the three rights, the form is made read-only whatever
            ' Comando asks for. Otherwise, Case 3 with X_ALTERAR false matches no branch and
            ' leaves the buttons as they were.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                With Me
                    .btn_Novo.Enabled = False
                    .btn_Salvar.Enabled = False
                    .btn_Editar.Enabled = False
                    .btn_Excluir.Enabled = False
                End With
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            With Me
                                .btn_Salvar.Enabled = True
                                .btn_Excluir.Enabled = True
                            End With
                        Else
                            Call Habilita_Campo(2, Me)
                            With Me
                                .btn_Salvar.Enabled = False
                                .btn_Excluir.Enabled = False
                            End With
                        End If
                        ' Both panels are shown for a new title. Case 3 hides them again for
                        ' supplier-expense titles.
                        With Me
                            .Panel17.Visible = True
                            .Panel16.Visible = True
                        End With
                        Call Configura_Campos(Me)
                        Call Get_Nota_Compra()
                        ' Resetting both snapshots to a single slot makes Length equal 1. The Case
                        ' 4 check then skips Grava_Vetor_Dados_Tela on the first save of a new
                        ' record, and only copies Atual into Anterior.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        With Me
                            .btn_Novo.Enabled = False
                            .btn_Editar.Enabled = False
                            .btn_Cancelar.Enabled = True
                            ' The foreign-currency value field is active only when txt_Moeda holds
                            ' a number. For example, "2" enables it, and an empty box disables it.
                            If IsNumeric(.txt_Moeda.Text) Then
                                .txt_VlTitulo_Moeda.Enabled = True
                                .lab_VlTitulo_Moeda.Enabled = True
                            Else
                                .txt_VlTitulo_Moeda.Enabled = False
                                .lab_VlTitulo_Moeda.Enabled = False
                            End If
                        End With
                        With frm_Principal
                            .st_Status.Text = "Buscando dados da Filial."
                        End With
                        ' The session's branch code is written first so that the validation
                        ' handler below has a value to check.
                        Me.txt_Filial.Text = Codigo_Filial
                        ' DESTA FORMA, podemos usar uma mesma função para 'validar' o código da Filial selecionada pelo usuário ao CADASTRAR NOVO REGISTRO...
                        Dim e As New CancelEventArgs
                        ' The Validating handler is called directly with a new CancelEventArgs.
                        ' Any Cancel it sets is not read afterwards, so a new record continues
                        ' even if the branch is rejected.
                        txt_Filial_Validating(Me, e)
                        ' Both dates come from the server rather than the local clock.
                        Me.txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        Me.txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        Call Get_Cotacao_Moeda()
                        ' Formata_Campos runs after every default has been written, so the filled
                        ' values get their display format.
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            With Me
                                .btn_Salvar.Enabled = True
                                .btn_Editar.Enabled = False
                            End With
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            ' The DBNull test comes first because AndAlso stops there and never
                            ' compares a null field with True.
                            If Not IsDBNull(TbTitulos_APagar.Fields("X_FORNECEDOR_DESPESA").Value) AndAlso TbTitulos_APagar.Fields("X_FORNECEDOR_DESPESA").Value = True Then
                                With Me
                                    .Panel17.Visible = False
                                    .Panel16.Visible = False
                                End With
                            Else
                                With Me
                                    .Panel17.Visible = True
                                    .Panel16.Visible = True
                                End With
                            End If
                            With Me
                                .btn_Cancelar.Enabled = True
                                ' The change flag is cleared when editing starts, so only changes
                                ' made during this edit session set it.
                                X_Alterou_Valores = False
                                If IsNumeric(.txt_Moeda.Text) Then
                                    .txt_VlTitulo_Moeda.Enabled = True
                                    .lab_VlTitulo_Moeda.Enabled = True
                                Else
                                    .txt_VlTitulo_Moeda.Enabled = False
                                    .lab_VlTitulo_Moeda.Enabled = False
                                End If
                            End With
                            Call Get_Nota_Compra()
                        End If
                    Case 4
                        ' After a save, the fields go back to mode 2. New and Edit follow the
                        ' user's rights, and Save, Delete and Cancel are all turned off.
                        Call Habilita_Campo(2, Me)
                        With Me
                            If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                                .btn_Novo.Enabled = True
                            Else
                                .btn_Novo.Enabled = False
                            End If
                            .btn_Salvar.Enabled = False
                            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                                .btn_Editar.Enabled = True
                            Else
                                .btn_Editar.Enabled = False
                            End If
                            .btn_Excluir.Enabled = False
                            .btn_Cancelar.Enabled = False
                        End With
                        frm_Principal.ErrorProvider.Clear()
                        Call Formata_Campos()
                        ' The current screen is captured and compared with the previous snapshot
                        ' before being stored as the new baseline. The comparison runs only when
                        ' the baseline has more than one slot, which excludes the reset state set
                        ' in Case 1.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_TITULOS_APAGAR", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            With frm_Principal
                .st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' Verificar se Existe Algum Registro Em Tela
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Verificar Se Os Registros Foram Alterados E Ainda Deseja Sair Sem Salvar?
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            With frm_Principal
                .st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()
            End With
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is built from the record key. For example, lbl_Cod "125" gives
            ' "{SEL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO} = 125".
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO} = " + Me.lbl_Cod.Text
            Call Centra_Relatorio("rel_Financeiro_TitulosPagar.lay", "DADOS DO TITULO A PAGAR.", "Relatório de Título a Pagar", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' A disabled Edit button means the user cannot edit or the form is already in edit
            ' mode, so there is nothing to do.
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            If Not Verificar_Alterar(Me.lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            ' Nr_Metodo_Periodo_Contabil chooses which date decides the accounting period: 0 uses
            ' the emission date, and any other value uses the posting date. A True result means
            ' the period blocks the change. Excluir applies the same rule.
            If Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), Me.txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), Me.txt_DtLancamento.Text) Then
                    Exit Sub
                End If
            End If

            ' A further age limit on the registration date must pass before edit mode is entered.
            If Not Verifica_Dias_Alterar_Dados(Me, Me.ed_DtCadastro.Text) Then
                Exit Sub
            End If
            Call Controla_Botoes(3)
            If Me.txt_Codigo.Enabled = True Then
                Me.txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' Looks for manual accounting entries with origin 8 that share this launch code. The
            ' value 0 is returned when none exist.
            Dim codigoRegistroSql As Long = retornarValorConsulta(Of Long)(
                $"SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND X_CONTABILIZACAO_MANUAL = 1 AND CD_ORIGEM = 8", 0, False)

            ' The message is only a warning. The form is already in edit mode at this point.
            If codigoRegistroSql > 0 Then
                MsgBox("Existem lançamentos contábeis para o registro atual, atentar as alterações realizadas.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' For a saved record, Cancelar reloads it through Localizar, which discards screen
            ' edits. For an unsaved one, it clears the form and restarts new mode.
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            With frm_Principal
                .st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
            End With
            If Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), Me.txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), Me.txt_DtLancamento.Text) Then
                    Exit Sub
                End If
            End If
            ' A numeric code means the title is stored and must be deleted. Otherwise only the
            ' unsaved entry is discarded after confirmation.
            If IsNumeric(Me.lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Título da Pagar : " & Me.txt_Documento.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' A title that has any payment recorded against it cannot be deleted.
                If Get_Baixa() = True Then
                    MsgBox("Impossível Excluir! O Lançamento Atual Possui Baixas.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
                Call Loading_Inicia(False)

                ' Rows that reference the title are removed before the title row itself. These are
                ' its installments, receipts, attached documents and cost splits (origin 3).
                Call Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", Me.lbl_Cod.Text)
                Call Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP", Me.lbl_Cod.Text)
                Call Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" + Me.Name + "' AND CD_REFERENCIA = " + Me.lbl_Cod.Text + ")")

                Call Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " + Me.lbl_Cod.Text + ") AND (CD_ORIGEM = 3)")
                Call Deleta_Dados("TBL_FINANCEIRO_TITULOS_APAGAR", "(CD_LANCAMENTO = " + Me.lbl_Cod.Text + ")")

                ' After deletion, the matching financial projection is updated.
                AtualizaStatusProjecaoFinanceira()

            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Both paths end by resetting the form to a blank record.
            Call Novo(2)
            If Me.txt_Codigo.Enabled = True Then
                Me.txt_Codigo.Focus()
            End If
            With frm_Principal
                .st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the projection linked to this title by setting its CD_STATUS to 1. The row is matched
    ''' by the number in txt_Documento, not by lbl_Cod.
    ''' </summary>
    Private Sub AtualizaStatusProjecaoFinanceira()
        ' Only a numeric document number is used. For example, "10" updates the row where
        ' CD_LANCAMENTO = 10, and "NF-10" skips the update.
        If Not IsNumeric(txt_Documento.Text) Then
            Exit Sub
        End If
        Dim comando As String = $"UPDATE TBL_FINANCEIRO_PROJECOES SET CD_STATUS = 1 WHERE CD_LANCAMENTO = {CLng(txt_Documento.Text)}"
        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(comando)
    End Sub

End Class
