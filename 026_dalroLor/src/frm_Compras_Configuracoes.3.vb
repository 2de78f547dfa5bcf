Imports ADODB

Partial Public Class frm_Compras_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "VARIÁVEIS"
#End Region

#Region "GRAVAR"
    ''' <summary>
    ''' Saves the configuration on screen for one company and branch. A numeric lbl_Cod means an
    ''' existing row is being edited; anything else means a new row is added. Nothing is written if
    ''' validation fails or the branch already has a configuration. Comando is not read here.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            'VERIFICA SE O BOTÃO GRAVAR ESTÁ HABILITADO
            If Not btn_Salvar.Enabled Then Exit Sub

            'FORÇA SAIR CAMPO
            SendKeys.Send("{TAB}")

            'INICIALIZA VARIÁVEIS
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' SendKeys only queues the TAB, so DoEvents processes it before anything is read. The
            ' focused control's leave and validation handlers then run, its ErrorProvider state is
            ' set, and the status text gets painted.
            Application.DoEvents()

            ' This flag blocks the save for the rule checked below, whatever
            ' Verifica_ErrorProvider reports.
            Dim Invalidar As Boolean = False

            'VALIDA CAMPO CÓDIGO
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'VALIDA CAMPO CÓDIGO
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Index 1 is treated as "yes". Importing XML from a different branch and importing
            ' only XML linked to the branch contradict each other, so both cannot be yes.
            If cmb_Permite_Import_XML_Diferente.SelectedIndex = 1 AndAlso
                cmb_Importar_XML_Vinculado_Filial.SelectedIndex = 1 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Permite_Import_XML_Diferente, "As opções não podem ser marcadas simultaneamente como ""sim""", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Importar_XML_Vinculado_Filial, "As opções não podem ser marcadas simultaneamente""sim""", ErrorIconAlignment.MiddleLeft)
                Invalidar = True
            End If

            'VERIFICA SE EXISTE ALGUMA INCONSISTÊNCIA COM ERROPROVIDER
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Or
                Invalidar Then
                ' Nothing has been written at this point, so leaving keeps the recordset untouched
                ' and puts focus on the first field with an error.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for a new configuration. On edit the row already
            ' belongs to this branch. Both codes passed IsNumeric above, so they are concatenated
            ' straight into the filter as numbers.
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A non-empty result is taken to mean a configuration for this company and branch
                ' already exists. The user is stopped before anything is written.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text, "", "") <> "" Then
                    MsgBox("Já Existe uma Configuração de Compras para a Filial Atual.", vbCritical + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            'INICIALIZA VARIÁVEIS
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' Lets the status text repaint before the blocking database work starts.
            Application.DoEvents()

            'INICIALIZA PROGRESSBAR
            Call Loading_Inicia(False)
            ' The recordset lives as long as the form and is reused across saves. On an edit, the
            ' fields below are written to its current row, so it must already be positioned on the
            ' configuration that was loaded.
            With TbConfiguracao_Compra

                'INICIALIZA VARIÁVEL
                Dim Sql As String = ""

                'ABRE TABELA
                If .State = 0 Then
                    ' The recordset is opened here only when it is still closed. This gives AddNew
                    ' the table's columns; the filter is not meant to load any particular
                    ' configuration.
                    Sql = "SELECT * FROM DBO.TBL_CONFIGURACOES_COMPRAS WHERE (CD_CONFIGURACAO = 0)"
                    ' The dynamic cursor with pessimistic locking keeps the row locked while it is
                    ' being edited, until Update or CancelUpdate.
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    'DESTROI VARIÁVEL
                    Sql = String.Empty

                End If

                'ADICIONA NOVO REGISTRO
                If Not (IsNumeric(lbl_Cod.Text)) Then
                    ' CD_USUARIO records who created the row and is set only on insert.
                    ' CD_USUARIOAT is overwritten on every save.
                    .AddNew()

                    'SALVA CÓDIGO DO USUÁRIO ATUAL
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The last user to change the row, set on inserts and edits alike.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                'SALVA CÓDIGO DA EMPRESA
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text

                'SALVA CÓDIGO DA FILIAL
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                'SALVA SE O SISTEMA DEVE SOLICITAR AUTORIZAÇÃO PARA GERAR ORDEM DE COMPRA.
                .Fields("X_SOLICITA_AUTORIZAR_ORDEM_COMPRA").Value = cmb_X_Solicita_OrdemCompra.SelectedIndex

                'SALVA SE DEVE SER EXIBIDO SOMENTE ORDEM DE COMPRA AUTORIZADA PARA IMPORTAÇÃO.
                .Fields("X_EXIBIR_SOMENTE_ORDEM_COMPRA_AUTORIZADA_IMPORTACAO").Value = cmb_Exibir_Somente_OC_Autorizada.SelectedIndex

                'SALVA SE DEVE SER ATUALIZADO O STATUS DA ORDEM DE COMPRA APÓS UMA AUTORIZAÇÃO.
                .Fields("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA").Value = cmb_Atualiza_Status_Ordem_Compra.SelectedIndex

                'SALVA SE PERMITE ALTERAR ORDEM DE COMPRA AUTORIZADA.
                .Fields("X_ALTERA_ORDEM_COMPRA_AUTORIZADA").Value = cmb_Altera_OC_Autorizada.SelectedIndex

                'SALVA SE DEVERÁ SER IMPORTADO ORDEM DE COMPRA LANÇADA PELO USUÁRIO ATUAL.
                .Fields("X_IMPORTA_ORDEM_COMPRA_SOMENTE_USUARIO_LANCOU").Value = cmb_Importar_OC_Somente_Usuario_Lancou.SelectedIndex

                'SALVA SE DEVEM BE EXCLUÍDOS OS CUSTOS AO CANCELAR NF DE COMPRAS
                .Fields("X_EXCLUIR_CUSTOS_DESDOBRADOS_AO_CANCELAR_NF").Value = cmb_Excluir_Custos_Cancelar_NF.SelectedIndex

                'SALVA SE DEVERÁ SER EXCLUÍDOS OS LANÇAMENTOS CONTÁBEIS AO CANCELAR NF DE COMPRAS
                .Fields("X_EXCLUIR_LANCAMENTO_CTB_AO_CANCELAR_NF").Value = cmb_Excluir_Lancamento_CTB_Cancelar_NF.SelectedIndex

                'SALVA SE DEVERÁ SER DETALHADO AUTOMATICAMENTE AS PARCELAS
                .Fields("X_DETALHAR_PARCELAS_AUTOMATICAMENTE").Value = cmb_Detalhar_Parcelas.SelectedIndex

                'SALVA SE DEVERÁ SER DETALHADO AUTOMATICAMENTE OS CUSTOS
                .Fields("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").Value = cmb_Detalhar_Custos.SelectedIndex

                'SALVA SE DEVERÁ SER DETALHADO AUTOMATICAMENTE AS IMPOSTOS RETIDOS
                .Fields("X_DETALHAR_IMPOSTO_RETIDO_AUTOMATICAMENTE").Value = cmb_Detalhar_Imposto_Retido.SelectedIndex

                'SALVA OPÇÃO DE DESDOBRAMENTO DE CUSTO NOS ITENS DA NF
                .Fields("X_DESDOBRAR_CUSTO_ITEM_NF_ENTRADA").Value = cmb_Desdobrar_Custos_NF_Compra.SelectedIndex

                'SALVA SE DEVE SER FINALIZADA ENTRADA POR TRANSFERÊNCIA AUTOMÁTICA
                .Fields("X_FINALIZA_ENTRADA_POR_TRANSFERENCIA_AUTOMATICA").Value = cmb_Finaliza_Entrada_Transferencia.SelectedIndex

                'SALVA SE DEVE SER VALIDADO ESTOQUE DA SOLICITAÇÃO
                .Fields("X_VALIDA_ESTOQUE_SOLICITACAO").Value = cmb_Validar_Estoque_Solicitacao.SelectedIndex

                'SALVA SE DEVE SER EXIBIDA A CONSULTA DE ESTOQUE 
                .Fields("X_EXIBIR_CONSULTA_ESTOQUE").Value = cmb_Exibir_Consulta_Estoque.SelectedIndex

                'SALVA SE DEVE SER GRAVADO OS ITENS PESQUISADOS
                .Fields("X_GRAVAR_ITENS_PESQUISA").Value = cmb_Grava_Itens_Pesquisa.SelectedIndex

                'SALVA SE DEVE SER VALIDADO O SALDO DA IMPORTAÇÃO PARCIAL DA NOTA DE ENTRADA
                .Fields("X_VALIDAR_SALDO_IMPORTACAO_NF_ENTRADA_PARCIAL").Value = cmb_Validar_Saldo_Importacao_Parcial_NF.SelectedIndex

                'SALVA SE DEVE SER VALIDADO O SALDO DA IMPORTAÇÃO PARCIAL DA ORDEM DE COMPRA
                .Fields("X_VALIDAR_SALDO_IMPORTACAO_ORDEM_COMPRA_PARCIAL").Value = cmb_Validar_Saldo_Importacao_Parcial_OC.SelectedIndex

                'SALVA SE DEVE SER EXIBIDA AS ORDEM DE COMPRA PENDENTE DE TODAS AS FILIAIS
                .Fields("X_EXIBIR_ORDEM_COMPRA_PENDENTE_TODAS_FILIAIS").Value = cmb_Exibir_OC_Pendente_Todas_Filiais.SelectedIndex

                'SALVA A ORDENAÇÃO DOS ITENS DA NF DE COMPRA
                .Fields("NR_ORDENACAO_ITEM_NF_COMPRA").Value = cmb_Ordenacao_Itens_NF.SelectedIndex

                'SALVA SE DEVE SER IMPORTADO OS CÓDIGO DE BARRAS DA NOTA FISCAL ELETRÔNICA
                .Fields("X_IMPORTAR_CODIGO_BARRAS_XML_NFE").Value = cmb_Importar_Cod_Barras_XML_NFe.SelectedIndex

                'SALVA SE DEVE SER PADRONIZAR O NOME DO TRANSPORTADOR
                .Fields("X_NOME_PADRAO_TRANSPORTADOR").Value = cmb_Nome_Transportador.SelectedIndex

                'SALVA SE DEVE SER GRAVADO OS EMAIRS UTILIZADO NOS FORNECEDOR DURANTE A COTAÇÃO
                .Fields("X_GRAVAR_EMAIL_COTACAO_MULTIPLA").Value = cmb_Gravar_Email_Cotacao_Multipla.SelectedIndex

                'EXIBIR PRODUTOS COM USO E CONSUMO NA SOLICITAÇÃO DE TRANSFERÊNCIA
                .Fields("X_EXIBIR_PRODUTO_USO_CONSUMO_SOLICITACAO_TRANSFERENCIA").Value = cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.SelectedIndex

                'GERAR OBSERVAÇÕES AUTOMÁTICAS SOLICITAÇÃO DE COMPRAS
                .Fields("X_GERAR_OBSERVACOES_AUTOMATICAS_SOLICITACAO_COMPRA").Value = cmbGerarObservacoesAutomaticasSolicitacaoCompra.SelectedIndex

                'OBRIGAR A INFORMAR O CENTRO DE CUSTO DO ITEM PARA GERAR A ORDEM DE COMPRA
                .Fields("X_OBRIGATORIO_INFORMAR_CENTRO_CUSTO_ITEM_ORDEM_COMPRA").Value = cmb_Obrigatorio_Informar_Centro_Custo_Item.SelectedIndex

                'IMPRIMIR O LANÇAMENTO ATUAL AO FINALIZAR O DOCUMENTO ENTRADA
                .Fields("X_IMPRIMIR_LANCAMENTO_ATUAL_FINALIZAR_LANCAMENTO").Value = cmb_Imprimir_Lancamento_Finalizar.SelectedIndex

                'VERIFICAR QUANTIDADE PEDIDA VS QUANTIDADE IMPORTADA NO XML
                .Fields("X_VERIFICAR_QTDE_NF_ORDEM_COMPRA_IMPORTADA").Value = cmb_Verifica_Qtde_NF_OC_Importada.SelectedIndex

                'GERAR ADIANTAMENTO À FORNECEDOR NA DEVOLUÇÃO DE NF ENTRADA
                .Fields("X_GERAR_ADIANTAMENTO_DEVOLUCAO_NF").Value = cmb_Gerar_Adiantamento_Devolucao_NF.SelectedIndex

                'DESCONTAR RETIDOS CONFORME CONFIGURAÇÃO DE FORMA DE PAGAMENTO
                .Fields("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO").Value = cmb_Descontar_Imposto_Retido.SelectedIndex

                ' Every flag column stores the combo's SelectedIndex as is. Stored meanings follow
                ' each combo's item order, so reordering items changes what saved rows mean. A
                ' combo with no selection writes -1.
                .Fields("X_VALIDAR_GRADE_TRIBUTARIA_IMPORTACAO_ORDEM_COMPRA").Value = cmb_Validar_Grade_Tributaria_Importacao_OC.SelectedIndex

                'GERAR CONFERENCIA AO IMPORTAR XML NOTA FISCAL ELETRONICA
                .Fields("X_GERAR_CONFERENCIA_NF_ENTRADA_IMPORTAR_XML").Value = cmb_Gerar_Conferencia_Importar_XML_NFe.SelectedIndex

                'VALIDAR QUANTIDADE AO IMPORTAR XML ORDEM DE COMPRA
                .Fields("X_VALIDAR_QUANTIDADE_IMPORTAR_XML_ORDEM_COMPRA").Value = cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.SelectedIndex

                'GERA ORDEM DE COMPRA AUTOMATICAMENTE APÓS FINALIZAR COTAÇÃO DE COMPRA
                .Fields("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO").Value = cmb_Gerar_OC_Sugestao_Sem_Autorizacao.SelectedIndex

                'QUALIFICAÇÃO AO CONCLUIR IMPORTAÇÃO ORDEM DE COMPRA
                .Fields("X_GERAR_QUALIFICACAO_FORNECEDOR_AUTOMATICAMENTE_IMPORTACAO_OC").Value = cmb_Qualificacao_Fornecedor_Automatico.SelectedIndex

                'NOTA DE QUALIFICAÇÃO PARA ORDEM DE COMPRA ATRASADA
                .Fields("NR_NOTA_QUALIFICACAO_OC_ATRASADA").Value = cmb_Qualificacao_Fornecedor_OC_Atrasada.SelectedIndex

                'NOTA DE QUALIFICAÇÃO PARA ORDEM DE COMPRA DENTRO DO PRAZO
                .Fields("NR_NOTA_QUALIFICACAO_OC_DENTRO_PRAZO").Value = cmb_Qualificacao_Fornecedor_OC_Prazo.SelectedIndex

                'DETALHAR DESDOBRAMENTO DE CUSTOS NOS ITENS DA NOTA DE COMPRAS
                .Fields("X_DETALHAR_DESDOBRAMENTO_CUSTOS_ITENS_NOTA_COMPRA").Value = cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.SelectedIndex

                'DETALHAR CUSTOS AUTOMATICAMENTE NA ORDEM DE COMPRA
                .Fields("X_DETALHAR_CUSTOS_AUTOMATICAMENTE_ORDEM_COMPRA").Value = cmb_Detalhar_Custos_Automaticamente.SelectedIndex

                'ABRIR CUSTOS AUTOMATICAMENTE NOS ITENS DA ORDEM DE COMPRA
                .Fields("X_DETALHAR_ABRIR_CUSTOS_AUTOMATICAMENTE_ITENS_ORDEM_COMPRA").Value = cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.SelectedIndex

                'DEDUZIR ESTOQUE ATUAL NA SUGESTÃO DE COMPRA
                .Fields("X_DEDUZIR_ESTOQUE_ATUAL_SUGESTAO_COMPRA").Value = cmb_Deduzir_Estoque_Atual_Sugestao_Compra.SelectedIndex

                'CALCULAR PARCELAS DE ACORDO COM DATA DE ENTREGA
                .Fields("X_CALCULAR_PARCELAS_DE_ACORDO_COM_DT_ENTREGA").Value = cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.SelectedIndex

                'IMPORTAR COTAÇÃO PARCIAL
                .Fields("X_IMPORTAR_COTACAO_PARCIAL").Value = cmb_Importar_Cotacao_Parcial.SelectedIndex

                'GERAR OBSERVAÇÕES AUTOMÁTICAS COTAÇÃO DE COMPRAS
                .Fields("X_GERAR_OBSERVACOES_AUTOMATICAS_COTACAO_COMPRA").Value = cmbGerarObservacoesAutomaticasCotacaoCompra.SelectedIndex

                'SUGERIR VALOR PRODUTO DO FORNECEDOR SUGERIDO
                .Fields("X_SUGERIR_VALOR_COMPRA_FORNECEDOR").Value = cmb_Sugerir_Valor_Compra_Fornecedor.SelectedIndex

                'EXIGIR FORNECEDOR DE DESTINO MOD. 57 NO SPED E SINTEGRA
                .Fields("X_OBRIGATORIO_FORNECEDOR_DESTINO_SPED_SINTEGRA").Value = cmb_Fornecedor_Destino_57_8.SelectedIndex

                'PESQUISAR PRODUTO ATRAVÉS DO CÓDIGO DE BARRAS VINDO NO XML
                .Fields("X_PESQUISA_PRODUTO_CODIGO_BARRAS_XML").Value = cmb_Pesquisa_Produtos_Cd_Barras.SelectedIndex

                ' Stored like the other flags, from the combo's position.
                .Fields("X_FINALIZA_CTE_IMPORTADO").Value = cmb_Finaliza_CTe_Importada.SelectedIndex

                ' This pair is mutually exclusive. The check above rejects both at index 1 before
                ' this point.
                .Fields("X_PERMITE_IMPORTAR_XML_DIFERENTE_FILIAL").Value = cmb_Permite_Import_XML_Diferente.SelectedIndex
                .Fields("X_IMPORTAR_XML_VINCULADO_FILIAL").Value = cmb_Importar_XML_Vinculado_Filial.SelectedIndex

                ' The combo's position is stored like the other flags, so item order defines the
                ' saved meaning.
                .Fields("X_COPIAR_DESDOBRAMENTO_CUSTO_ORDEM_COMPRA").Value = cmbCopiarDesobramento.SelectedIndex

                .Fields("X_OBRIGA_CONTA_CONTABIL").Value = cmb_Obriga_Conta_Contabil.SelectedIndex

                ' The cost basis for purchase suggestions is stored as the combo position, not as
                ' text, so the item order must match what readers of NR_CUSTO_SUGESTAO_COMPRA
                ' expect.
                .Fields("NR_CUSTO_SUGESTAO_COMPRA").Value = cmbCustoSugestaoCompra.SelectedIndex

                ' The suggested-quantity rule is stored exactly as typed, with no validation. An
                ' empty box saves an empty string, not NULL.
                .Fields("DS_REGRA").Value = txt_RegraQuantidadeSugerida.Text

                ' SelectedIndex is already an Integer, so the conversion does not change the
                ' value. -1 is still stored when nothing is selected.
                .Fields("X_VERIFICAR_FORNECEDOR_ORDEM_COMPRA").Value = Convert.ToInt32(cmb_Validar_Fornecedor_Ordem_Compra.SelectedIndex)

                .Fields("X_VALOR_UNITARIO_ZERADO").Value = cmbValorUnitarioZerado.SelectedIndex

                .Fields("X_DESCONSIDERAR_FINANCEIRO_XML_IMPORTACAO").Value = cmbDesconsiderarXmlImportacao.SelectedIndex

                'SALVA CHAVE CLIENTE ID DA FENDANOR
                .Fields("DS_CHAVE_CLIENT_ID").Value = txt_Chave_ClientId.Text

                'SALVA SENHA DO CLIENT SECRET DA FENDANOR
                .Fields("DS_SENHA_CLIENT_SECRET").Value = txt_Senha_ClientSecret.Text

                'SALVA PERFIL ROLE TYPE DA FENDANOR
                .Fields("DS_PERFIL_ROLE_TYPE").Value = txt_Perfil_RoleType.Text

                'SALVA TIPO ATENDIMENTO DE SERVIÇO
                If IsNumeric(txt_Tipo_Atendimento.Text) Then
                    ' The text is assigned only after IsNumeric passes, leaving conversion to the
                    ' field's type.
                    .Fields("CD_TIPO_ATENDIMENTO").Value = txt_Tipo_Atendimento.Text
                Else
                    ' A blank or non-numeric service type is saved as NULL without warning the
                    ' user, unlike the company and branch codes.
                    .Fields("CD_TIPO_ATENDIMENTO").Value = DBNull.Value
                End If

                'SALVA STATUS SITUAÇÃO DE SERVIÇO
                If IsNumeric(txt_Status_Situacao.Text) Then
                    ' The same rule as the service type: numeric text is stored, anything else
                    ' becomes NULL.
                    .Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text
                Else
                    .Fields("CD_STATUS_SITUACAO").Value = DBNull.Value
                End If

                'SALVA DATA DE ATUALIZAÇÃO DO REGISTRO
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                'SALVA TODAS AS ALTERAÇÕES EFETUADAS NO REGISTRO ATUAL
                .Update()
            End With

            'MOSTRA MENSAGEM DE CONFIRMAÇÃO
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After inserting, the generated key is read back into lbl_Cod. From then on the
            ' screen is in edit mode, so a second click on Save updates this row instead of
            ' failing the duplicate check.
            If Not IsNumeric(lbl_Cod.Text) Then
                'SALVA O ÍNDICE 
                lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_COMPRAS")
            End If

            'LOCALIZA O CÓDIGO DA CONFIGURAÇÃO
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            'ATUALIZA TELA
            Localizar()

            'MOSTRA MENSAGEM DE CONFIRMAÇÃO
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' CANCELA GRAVAÇÃO CAMPO INDEX 
            If TbConfiguracao_Compra.State = 1 AndAlso Not TbConfiguracao_Compra.BOF AndAlso Not TbConfiguracao_Compra.EOF Then TbConfiguracao_Compra.CancelUpdate()
            ' TRATA ERROS
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The error is reported and the method returns normally. The caller cannot tell the
            ' save failed, and lbl_Cod keeps its previous value.
            Exit Sub
        End Try
    End Sub
#End Region

End Class
