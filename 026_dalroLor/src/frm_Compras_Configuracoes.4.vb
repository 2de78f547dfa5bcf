' Loads one purchasing-configuration record into the form, resets the form for a new entry, and
' releases the form's recordsets when it closes. Localizar takes the code left in
' Variaveis.Codigo_Pesquisado, queries SEL_CONFIGURACOES_COMPRAS through the shared
' TbConfiguracao_Compra recordset, and copies each column into a text box, label or combo box.
' Novo can offer to save through Gravar before setting the buttons for a new record, and closes
' the recordset when called with 2. The FormClosed handler closes TbConfiguracao_Compra and
' TbPermissoes, drops both references and then calls Libera_Form. All three methods share
' TbConfiguracao_Compra and close it only when its State is 1 (open).
Imports Mivorio.Empresarial.Entities
Partial Public Class frm_Compras_Configuracoes
    Inherits Form

    ''' <summary>
    ''' Fills the form from the record whose code a search left in Variaveis.Codigo_Pesquisado. Any
    ''' exception inside, including a failed conversion halfway through the field list, is passed to
    ''' Trata_Erros with the method name. Controls already assigned keep their new values and the
    ''' rest keep whatever they held before.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' A code of 0 means no search result is pending, so nothing is queried and the form is
            ' left as it is.
            If Variaveis.Codigo_Pesquisado = 0 Then
                Exit Sub

            End If

            Call Type_Cast(Me)

            ' DoEvents lets the status bar repaint before the query runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbConfiguracao_Compra

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' an open one (State 1) is closed first.
                If (CType(TbConfiguracao_Compra, ADODB.Recordset).State = 1) Then CType(TbConfiguracao_Compra, ADODB.Recordset).Close()

                ' The code is placed in the WHERE clause as its string form. For example, a code
                ' of 15 produces "... WHERE (CD_CONFIGURACAO = 15)".
                Dim Query As String = "SELECT * FROM DBO.SEL_CONFIGURACOES_COMPRAS WHERE (CD_CONFIGURACAO = " & CStr(Variaveis.Codigo_Pesquisado) & ")"

                ' No connection argument is passed, so the recordset's own ActiveConnection must
                ' already be set. It opens with a dynamic cursor and pessimistic locking.
                CType(TbConfiguracao_Compra, ADODB.Recordset).Open(Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)

                ' The pending code is cleared right after the query, so a repeated call exits at
                ' the first check until a new search sets it again.
                Variaveis.Codigo_Pesquisado = 0
                Query = String.Empty

                ' Both an empty result (0) and a count ADO cannot determine (-1) take this branch.
                ' The buttons are put in the Cancelar state and no control is filled.
                If CType(TbConfiguracao_Compra, ADODB.Recordset).RecordCount <= 0 Then

                    Call Controla_Botoes(dalroLor.Delegates.Botoes.Cancelar)

                    Exit Sub

                End If

                ' Key fields are copied only when they hold a number. A null or non-numeric value
                ' leaves the control's previous text unchanged.
                If IsNumeric(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_CONFIGURACAO").Value) = True Then lbl_Cod.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_CONFIGURACAO").Value

                If IsNumeric(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_EMPRESA").Value

                If IsNumeric(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_FILIAL").Value

                ' Each X_ flag becomes the combo's SelectedIndex through Convert.ToInt32. A true
                ' bit gives 1 and a false bit gives 0, so every such combo needs at least two
                ' items. A DBNull value makes Convert.ToInt32 throw, which ends the load in the
                ' Catch block.
                cmb_X_Solicita_OrdemCompra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_SOLICITA_AUTORIZAR_ORDEM_COMPRA").Value)
                cmb_Atualiza_Status_Ordem_Compra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA").Value)
                cmb_Exibir_Somente_OC_Autorizada.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_EXIBIR_SOMENTE_ORDEM_COMPRA_AUTORIZADA_IMPORTACAO").Value)
                cmb_Altera_OC_Autorizada.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_ALTERA_ORDEM_COMPRA_AUTORIZADA").Value)
                cmb_Importar_OC_Somente_Usuario_Lancou.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_IMPORTA_ORDEM_COMPRA_SOMENTE_USUARIO_LANCOU").Value)

                cmb_Excluir_Custos_Cancelar_NF.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_EXCLUIR_CUSTOS_DESDOBRADOS_AO_CANCELAR_NF").Value)
                cmb_Excluir_Lancamento_CTB_Cancelar_NF.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_EXCLUIR_LANCAMENTO_CTB_AO_CANCELAR_NF").Value)
                cmb_Detalhar_Parcelas.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DETALHAR_PARCELAS_AUTOMATICAMENTE").Value)
                cmb_Detalhar_Custos.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").Value)
                cmb_Detalhar_Imposto_Retido.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DETALHAR_IMPOSTO_RETIDO_AUTOMATICAMENTE").Value)
                cmb_Desdobrar_Custos_NF_Compra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DESDOBRAR_CUSTO_ITEM_NF_ENTRADA").Value)
                cmb_Finaliza_Entrada_Transferencia.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_FINALIZA_ENTRADA_POR_TRANSFERENCIA_AUTOMATICA").Value)
                cmb_Validar_Estoque_Solicitacao.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VALIDA_ESTOQUE_SOLICITACAO").Value)
                cmb_Exibir_Consulta_Estoque.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_EXIBIR_CONSULTA_ESTOQUE").Value)
                cmb_Grava_Itens_Pesquisa.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GRAVAR_ITENS_PESQUISA").Value)
                cmb_Validar_Saldo_Importacao_Parcial_NF.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VALIDAR_SALDO_IMPORTACAO_NF_ENTRADA_PARCIAL").Value)

                cmb_Validar_Saldo_Importacao_Parcial_OC.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VALIDAR_SALDO_IMPORTACAO_ORDEM_COMPRA_PARCIAL").Value)
                cmb_Exibir_OC_Pendente_Todas_Filiais.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_EXIBIR_ORDEM_COMPRA_PENDENTE_TODAS_FILIAIS").Value)
                cmb_Importar_Cod_Barras_XML_NFe.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_IMPORTAR_CODIGO_BARRAS_XML_NFE").Value)

                cmb_Nome_Transportador.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_NOME_PADRAO_TRANSPORTADOR").Value)
                cmb_Gravar_Email_Cotacao_Multipla.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GRAVAR_EMAIL_COTACAO_MULTIPLA").Value)
                cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_EXIBIR_PRODUTO_USO_CONSUMO_SOLICITACAO_TRANSFERENCIA").Value)
                cmbGerarObservacoesAutomaticasSolicitacaoCompra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GERAR_OBSERVACOES_AUTOMATICAS_SOLICITACAO_COMPRA").Value)
                cmb_Obrigatorio_Informar_Centro_Custo_Item.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_OBRIGATORIO_INFORMAR_CENTRO_CUSTO_ITEM_ORDEM_COMPRA").Value)

                cmb_Imprimir_Lancamento_Finalizar.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_IMPRIMIR_LANCAMENTO_ATUAL_FINALIZAR_LANCAMENTO").Value)
                cmb_Verifica_Qtde_NF_OC_Importada.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VERIFICAR_QTDE_NF_ORDEM_COMPRA_IMPORTADA").Value)
                cmb_Gerar_Adiantamento_Devolucao_NF.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GERAR_ADIANTAMENTO_DEVOLUCAO_NF").Value)
                cmb_Descontar_Imposto_Retido.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO").Value)
                cmb_Validar_Grade_Tributaria_Importacao_OC.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VALIDAR_GRADE_TRIBUTARIA_IMPORTACAO_ORDEM_COMPRA").Value)

                cmb_Gerar_Conferencia_Importar_XML_NFe.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GERAR_CONFERENCIA_NF_ENTRADA_IMPORTAR_XML").Value)
                cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VALIDAR_QUANTIDADE_IMPORTAR_XML_ORDEM_COMPRA").Value)
                cmb_Gerar_OC_Sugestao_Sem_Autorizacao.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO").Value)


                cmb_Qualificacao_Fornecedor_Automatico.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GERAR_QUALIFICACAO_FORNECEDOR_AUTOMATICAMENTE_IMPORTACAO_OC").Value)
                ' The grade columns are assigned to SelectedIndex without Convert.ToInt32 and
                ' depend on implicit conversion. A stored grade of 3 selects the fourth item, so
                ' the combo's item order must match the stored numbers.
                cmb_Qualificacao_Fornecedor_OC_Atrasada.SelectedIndex = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("NR_NOTA_QUALIFICACAO_OC_ATRASADA").Value
                cmb_Qualificacao_Fornecedor_OC_Prazo.SelectedIndex = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("NR_NOTA_QUALIFICACAO_OC_DENTRO_PRAZO").Value
                cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DETALHAR_DESDOBRAMENTO_CUSTOS_ITENS_NOTA_COMPRA").Value)
                cmb_Detalhar_Custos_Automaticamente.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DETALHAR_CUSTOS_AUTOMATICAMENTE_ORDEM_COMPRA").Value)
                cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DETALHAR_ABRIR_CUSTOS_AUTOMATICAMENTE_ITENS_ORDEM_COMPRA").Value)
                cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_CALCULAR_PARCELAS_DE_ACORDO_COM_DT_ENTREGA").Value)
                cmb_Importar_Cotacao_Parcial.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_IMPORTAR_COTACAO_PARCIAL").Value)
                cmbGerarObservacoesAutomaticasCotacaoCompra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_GERAR_OBSERVACOES_AUTOMATICAS_COTACAO_COMPRA").Value)
                cmb_Deduzir_Estoque_Atual_Sugestao_Compra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DEDUZIR_ESTOQUE_ATUAL_SUGESTAO_COMPRA").Value)
                cmb_Sugerir_Valor_Compra_Fornecedor.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_SUGERIR_VALOR_COMPRA_FORNECEDOR").Value)
                cmb_Fornecedor_Destino_57_8.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_OBRIGATORIO_FORNECEDOR_DESTINO_SPED_SINTEGRA").Value)
                cmb_Pesquisa_Produtos_Cd_Barras.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_PESQUISA_PRODUTO_CODIGO_BARRAS_XML").Value)
                cmb_Finaliza_CTe_Importada.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_FINALIZA_CTE_IMPORTADO").Value)

                cmb_Permite_Import_XML_Diferente.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_PERMITE_IMPORTAR_XML_DIFERENTE_FILIAL").Value)
                cmb_Importar_XML_Vinculado_Filial.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_IMPORTAR_XML_VINCULADO_FILIAL").Value)

                cmb_Obriga_Conta_Contabil.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_OBRIGA_CONTA_CONTABIL").Value)
                ' The stored ordering number is used directly as the item position: 0 selects the
                ' first entry, 1 the second, and so on.
                cmb_Ordenacao_Itens_NF.SelectedIndex = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("NR_ORDENACAO_ITEM_NF_COMPRA").Value

                cmbCopiarDesobramento.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_COPIAR_DESDOBRAMENTO_CUSTO_ORDEM_COMPRA").Value)
                ' The same direct mapping applies here: the stored cost number is the index of the
                ' selected entry.
                cmbCustoSugestaoCompra.SelectedIndex = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("NR_CUSTO_SUGESTAO_COMPRA").Value

                ' ToString turns a null DS_REGRA into empty text instead of raising an error.
                txt_RegraQuantidadeSugerida.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_REGRA").Value.ToString

                cmb_Validar_Fornecedor_Ordem_Compra.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VERIFICAR_FORNECEDOR_ORDEM_COMPRA").Value)
                cmbValorUnitarioZerado.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_VALOR_UNITARIO_ZERADO").Value)
                cmbDesconsiderarXmlImportacao.SelectedIndex = Convert.ToInt32(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("X_DESCONSIDERAR_FINANCEIRO_XML_IMPORTACAO").Value)

                ' The registration and update dates are shown only when the value parses as a
                ' date. Otherwise the labels keep their earlier text.
                If IsDate(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DT_CADASTRO").Value

                If IsDate(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DT_ATUALIZACAO").Value

                ' Status and service-type codes follow the same numeric check as the key fields
                ' above.
                If IsNumeric(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_STATUS_SITUACAO").Value) = True Then txt_Status_Situacao.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_STATUS_SITUACAO").Value

                If IsNumeric(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_TIPO_ATENDIMENTO").Value) = True Then txt_Tipo_Atendimento.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("CD_TIPO_ATENDIMENTO").Value

                ' ToString also guards these two credential columns, so a null column shows as an
                ' empty box.
                txt_Chave_ClientId.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_CHAVE_CLIENT_ID").Value.ToString
                txt_Senha_ClientSecret.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_SENHA_CLIENT_SECRET").Value.ToString

                ' The profile box is always set to this fixed text, whatever the record holds.
                txt_Perfil_RoleType.Text = "IMPEXP"

                ' A second status message and DoEvents mark the move from the record's own columns
                ' to the descriptive columns of related data.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Descriptive columns are copied only when they are not DBNull, so a missing
                ' relation leaves the label's previous text.
                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_LOGIN").Value

                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_LOGINAT").Value

                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_LOGIN").Value

                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_EMPRESA").Value

                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_FILIAL").Value

                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_STATUS_SITUACAO").Value) = False Then lbl_Status_Situacao.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_STATUS_SITUACAO").Value

                If IsDBNull(CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_TIPO_ATENDIMENTO").Value) = False Then lbl_Tipo_Atendimento.Text = CType(TbConfiguracao_Compra, ADODB.Recordset).Fields("DS_TIPO_ATENDIMENTO").Value

            End With

            ' The active control's text is copied to the shared Variaveis.txt_DescCampo, but only
            ' when the form has an active control.
            If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            ' After a successful load the buttons are set to the Cancelar state, the same state
            ' used when no record is found.
            Call Controla_Botoes(dalroLor.Delegates.Botoes.Cancelar)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Comando selects the preparation. With 0 the call is checked against btn_Novo and may offer
    ''' to save first. With 2 the loaded recordset is closed. Any other value skips both steps and
    ''' only resets the controls and buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' With Comando 0, a disabled btn_Novo cancels the whole call before anything else
                ' changes.
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled btn_Editar is the condition for asking whether to save. Answering Yes
                ' runs Gravar(0) before the form is reset, and No discards the current entry.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", CType((MsgBoxStyle.Question + MsgBoxStyle.YesNo), MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Call Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 Then

                ' Closing the recordset here drops the loaded record, so the next read has to go
                ' through Localizar's query again.
                If (CType(TbConfiguracao_Compra, ADODB.Recordset).State = 1) Then CType(TbConfiguracao_Compra, ADODB.Recordset).Close()

            End If

            ' Type_Cast(Me) runs after any save or close, so the saved values are handled before
            ' the form is prepared for the new record.
            Call Type_Cast(Me)

            Call Controla_Botoes(dalroLor.Delegates.Botoes.Novo)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Runs once the form has closed and releases what Localizar and the form's permissions opened.
    ''' </summary>
    Private Sub frm_Compras_Configuracoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Each recordset is closed only if open (State 1) and then set to Nothing, so the
            ' close is skipped when Novo(2) or a failed query already left it closed.
            If (CType(TbConfiguracao_Compra, ADODB.Recordset).State = 1) Then CType(TbConfiguracao_Compra, ADODB.Recordset).Close()
            TbConfiguracao_Compra = Nothing

            ' TbPermissoes is treated the same way. An error here skips Libera_Form, because the
            ' Catch block only reports it.
            If (CType(TbPermissoes, ADODB.Recordset).State = 1) Then CType(TbPermissoes, ADODB.Recordset).Close()
            TbPermissoes = Nothing

            ' Libera_Form runs only after both recordsets have been released.
            Call Libera_Form(Me)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
End Class
