' Saves the system-wide default settings shown on this form into one row of
' TBL_CONFIGURACOES_PADRAO_SISTEMA, either inserting a new row or updating the loaded one. Gravar
' runs in a fixed order: it checks the validation errors, optionally confirms per-branch user
' permissions, fills every column of the TbConfiguracao recordset from the controls, and commits
' with Update. It then copies a subset of the saved options into session-wide variables so they
' take effect in the current session. Finally it points Codigo_Pesquisado at the saved row and
' calls Localizar. The text of lbl_Cod is the shared state that decides insert versus update, both
' when opening the recordset and when choosing the key afterwards.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Configuracao_Padrao_Sistema
    Inherits System.Windows.Forms.Form

#Region "ROTINA DE  FINALIZAÇÃO"
    ''' <summary>
    ''' Writes the form to the database. Any exception, whether from a conversion, a date parse or
    ''' the database, is caught below, and any pending recordset edit is cancelled there.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            ' A disabled save button blocks saving entirely, so callers such as shortcut keys
            ' cannot save while the form disallows it.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending Tab moves focus off the control being edited, so its validation runs and
            ' sets any ErrorProvider message before the check below.
            SendKeys.SendWait("{TAB}")
            ' If any control still has an ErrorProvider error, the save stops here and focus goes
            ' to the first faulty field. Nothing has been written to the recordset yet.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Index 1 means per-branch permissions are being enabled. The user is warned, and if
            ' Permissoes_Filial returns False the option falls back to index 0. The save continues
            ' in both cases, so the column at 112 and the session flag at 290 get the reverted
            ' value.
            If cmb_Permissoes_Usuario_Filial.SelectedIndex = 1 Then
                MsgBox("VOCÊ SELECIONOU HABILITAR PERMISSÃO DE USUÁRIOS POR FILIAL!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                ' Permissoes_Filial receives this form as its argument. Only its Boolean result is
                ' used here.
                If Permissoes_Filial(Me) = False Then
                    cmb_Permissoes_Usuario_Filial.SelectedIndex = 0
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' DoEvents lets the status bar repaint before the long field assignments begin.
            Application.DoEvents()
            Loading_Inicia(False)
            ' Formata_Campos runs before any control value is read, so the values written below
            ' are the formatted ones.
            Formata_Campos()

            Dim Tabela As String = ""

            With TbConfiguracao
                ' A closed recordset (State 0) is opened with a query on CD_CONFIGURACAO = 0. This
                ' gives an updatable recordset with the table's columns, to which a row can be
                ' appended or whose current row can be edited.
                If .State = 0 Then
                    Tabela = "SELECT * FROM DBO.TBL_CONFIGURACOES_PADRAO_SISTEMA WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Tabela, , 2, 2)
                    Tabela = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    ' A non-numeric lbl_Cod means no saved row is loaded. An open recordset is
                    ' closed and reopened with the same query, so AddNew below starts from that
                    ' recordset rather than from whatever it held before.
                    .Close()
                    Tabela = "SELECT * FROM DBO.TBL_CONFIGURACOES_PADRAO_SISTEMA WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Tabela, , 2, 2)
                    Tabela = String.Empty
                End If

                ' The same test as the reopen branch decides the insert. With no numeric code, a
                ' new row is appended; otherwise the recordset's current row is edited in place.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()

                    ' The creating user is stamped only on insert, so on later saves CD_USUARIO
                    ' keeps the original author.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The last-changing user is stamped on every save, both insert and update.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Most options are stored as the combo's SelectedIndex. Position 0 is the first
                ' list entry and is read back as "off" by the session flags further down. A combo
                ' with no selection would store -1.
                .Fields("X_USA_ATALHO_MENU").Value = cmb_Personaliza_Atalhos_Menu.SelectedIndex
                .Fields("X_IDENTIFICACAO_MATERIAL_OBS").Value = cmb_Identificacao_Material_OBS.SelectedIndex
                .Fields("X_MOVIMENTAR_ESTOQUE_IMPORTAR_NFCE").Value = cmbMovimentarEstoqueImportarNfce.SelectedIndex
                .Fields("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").Value = cmb_Pequisa_Codigo_Identificacao_Vinculado.SelectedIndex
                .Fields("NR_FORMATO_LETRAS").Value = cmb_Formato_Letras.SelectedIndex
                .Fields("X_NOVO_REGISTRO_GRAVAR_DETALHAMENTO").Value = cmb_Novo_Registro_Item.SelectedIndex
                .Fields("X_PERMITIR_ITEM_DUPLICADO").Value = cmb_Permitir_Item_Duplicado.SelectedIndex
                .Fields("X_PERMITIR_ITEM_DUPLICADO_ENTRADAS").Value = cmb_Permitir_Item_Duplicado_Entradas.SelectedIndex
                .Fields("X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA").Value = cmb_Permitir_Mesmo_Codigo_Barras.SelectedIndex
                .Fields("X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS").Value = cmb_Exibir_Estoque_Pesquisa_Materiais.SelectedIndex
                .Fields("X_MOSTRAR_TODOS_PRODUTOS_PROMOCAO").Value = cmb_Exibir_Todos_Produtos_Promocao.SelectedIndex
                .Fields("X_BLOQUEAR_DESCONTO_CABECALHO_ITEM").Value = cmb_Bloquear_Desconto.SelectedIndex
                .Fields("X_ATUALIZAR_MOEDA_AUTOMATICAMENTE").Value = cbxAtualizarCotacaoAutomaticaMoeda.SelectedIndex
                .Fields("X_UNIDADE_PRODUTIVA_OBRIGATORIA").Value = cmbUnidadeProdutivaObrigatoria.SelectedIndex
                .Fields("X_ATUALIZAR_VALORES_MOEDA_CONTRATO_AUTOMATICAMENTE").Value = cbxAtualizarValoresMoedasContratos.SelectedIndex
                .Fields("X_PERMITIR_PRODUTO_MESMO_CODIGO_IDENTIFICACAO").Value = cmb_Permitir_Mesmo_Codigo_Identificacao.SelectedIndex
                .Fields("X_ZERAR_DECONTO_ITEM").Value = cmb_Zerar_Desconto_Item.SelectedIndex
                .Fields("X_RECALCULAR_CUSTO_CONTAGEM").Value = cmb_Recalcular_Custo_Contagem_Estoque.SelectedIndex
                .Fields("X_EXIBIR_CONTAS_DEPENDENTES_PESQUISA_CTB").Value = cmb_Exibir_Conta_Dependente_Pesquisa_CTB.SelectedIndex
                .Fields("X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO").Value = cmb_Lote_Consumo_Igual_Lote_Produzido_OP.SelectedIndex
                .Fields("NR_FILTRO_PADRAO_MONTAGEM_CARGA").Value = cmb_Filtro_Padrao_Montagem_Carga.SelectedIndex
                ' An empty box stores 0. Any other text is handed to the field unchanged, so it
                ' must be convertible by the database column.
                .Fields("NR_REGISTROS_PESQUISA_PRODUTO").Value = If(txtNumeroPesquisaProduto.Text = "", 0, txtNumeroPesquisaProduto.Text)
                .Fields("X_CONTABILIZA_BAIXA_OUTRA_FILIAL").Value = cmb_Contabiliza_Titulo_Outra_Filial.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS").Value = cmb_Metodo_Conferencia_Produtos.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS_NF_ENTRADA").Value = cmb_Metodo_Conferencia_Produtos_NF_Entrada.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS_NF_ENTRADA_TRF").Value = cmb_Metodo_Conferencia_Produtos_NF_Entrada_TRF.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS_NF_VENDA").Value = cmb_Metodo_Conferencia_Produtos_NF_Faturamento.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS_OUTRAS_NF").Value = cmb_Metodo_Conferencia_Produtos_Outras_NF.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS_PDV").Value = cmb_Metodo_Conferencia_Produtos_PDV.SelectedIndex
                .Fields("NR_METODO_CONFERENCIA_PRODUTOS_CONTAGEM").Value = cmb_Metodo_Conferencia_Produtos_Contagem.SelectedIndex
                .Fields("X_CLASSIFICACAO_CLIENTE_OBRIGATORIO").Value = cmb_Obrigatorio_Informa_Classificacao_Cliente.SelectedIndex
                .Fields("X_GRUPO_CLIENTE_OBRIGATORIO").Value = cmb_Obrigatorio_Informa_Grupo_Cliente.SelectedIndex
                .Fields("X_EXIBIR_ADIANTAMENTO_TODAS_FILIAIS").Value = cmb_Exibir_Adiantamento_Todas_Filiais.SelectedIndex
                .Fields("X_CONTA_CORRENTE_OBRIGATORIA_REL_FINANCEIRO_EXTRATO").Value = cmb_Conta_Corrente_Obrigatorio_Rel_Financeiro.SelectedIndex
                ' CDbl uses the current culture and throws on empty or non-numeric text. That
                ' sends control to the Catch before Update, so none of the curve A/B/C percentages
                ' are saved unless all three convert.
                .Fields("PR_CURVA_ABC_A").Value = CDbl(txt_NrCurva_ABC_A.Text)
                .Fields("PR_CURVA_ABC_B").Value = CDbl(txt_NrCurva_ABC_B.Text)
                .Fields("PR_CURVA_ABC_C").Value = CDbl(txt_NrCurva_ABC_C.Text)
                .Fields("X_DIGITAR_QUANTIDADE_CONFERENCIA_PRODUTOS").Value = cmb_Digitar_NrQuantidade_Conferencia.SelectedIndex
                .Fields("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO").Value = cmb_Cod_Identificacao_Duplicado.SelectedIndex
                .Fields("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_CODBARRA_DETALHAMENTO").Value = cmb_Cod_Identificacao_Igual_CodBarras_Duplicado.SelectedIndex
                .Fields("X_UTILIZAR_DESCONTO_QUANTIDADE").Value = cmb_Habilitar_Desconto_Quantidade.SelectedIndex
                .Fields("X_BLOQUEAR_REGISTROS_EM_EDICAO").Value = cmb_Bloquear_Registro_Edicao.SelectedIndex
                .Fields("NR_MAPA_LOCALIZACAO").Value = cmb_Mapa_Localizacao.SelectedIndex
                .Fields("X_PERMITIR_ENTIDADE_DUPLICADA").Value = cmb_Permitir_CNPJ_Duplicado.SelectedIndex
                .Fields("X_CONTROLAR_ESTOQUE_SERVICOS").Value = cmb_Controlar_Estoque_Servicos.SelectedIndex
                .Fields("X_PERMITIR_ALTERAR_CLIENTE_LANCAMENTOS_SAIDA").Value = cmb_Permitir_Alterar_Entidade_Saidas.SelectedIndex
                .Fields("X_ENVIAR_EMAIL_TRANSPORTADOR").Value = cmb_Enviar_Email_NFe_Transportador.SelectedIndex
                .Fields("X_ATUALIZAR_TABELA_PRECO_ALTERAR_VL_VENDA_PRODUTO").Value = cmb_Atualiza_Tabela_Preco_Valor_Venda_Produto.SelectedIndex
                .Fields("X_CONTABILIZAR").Value = cmb_Contabilizar_Lancamentos.SelectedIndex
                .Fields("X_ATUALIZAR_CONTA_CONTABIL_ATUALIZAR_ENTIDADE").Value = cmb_Atualizar_Conta_Contabil_Entidade.SelectedIndex
                .Fields("X_VALIDAR_DESCONTO_MARCA").Value = cmb_Validar_Desconto_Marca.SelectedIndex
                .Fields("X_VENDEDOR_VISUALIZA_SOMENTE_PEDIDOS_PROPRIOS").Value = cmb_Visualizar_Pedidos_Outros_Vendedores.SelectedIndex
                .Fields("X_VENDEDOR_VISUALIZA_SOMENTE_ORCAMENTOS_PROPRIOS").Value = cmb_Visualizar_Orcamentos_Outros_Vendedores.SelectedIndex
                .Fields("X_VENDEDOR_VISUALIZA_SOMENTE_NOTA_VENDA_PROPRIOS").Value = cmb_Visualizar_NF_Outros_Vendedores.SelectedIndex
                .Fields("X_EXIBIR_PRODUTO_INATIVO_CONSULTA_ESTOQUE").Value = cmb_Exibir_Produto_Inativo_Consulta_Estoque.SelectedIndex
                .Fields("X_ATUALIZAR_OBSERVACAO_ITEM_SERIE").Value = cmb_Atualizar_OBS_Serie_Item.SelectedIndex
                .Fields("X_PERMISSAO_USUARIO_FILIAL").Value = cmb_Permissoes_Usuario_Filial.SelectedIndex
                .Fields("X_IMPRIMIR_BOLETO_GERAR_DANFE").Value = cmb_Imprimir_Boleto_Gerar_Danfe.SelectedIndex
                .Fields("X_GRAVAR_CODIGO_VENDEDOR_EXTERNO_CADASTRO_NOVO_CLIENTE").Value = cmb_Gravar_Codigo_Vendedor_Externo_Cadastro_do_Novo_Cliente.SelectedIndex
                .Fields("X_VALIDAR_CLIENTES_FILIAL").Value = cmb_Validar_Cliente_Filial.SelectedIndex
                .Fields("X_ENVIAR_EMAIL_NOTAS_FATURAMENTO").Value = cmb_EnviarNFAutomatico.SelectedIndex
                .Fields("X_GRAVAR_SERIE_AO_DIGITAR").Value = cmb_Gravar_Serie_ao_Digitar.SelectedIndex
                .Fields("X_EMAIL_CLIENTE_OBRIGATORIO").Value = cmb_Obrigatorio_Informar_Email_Cadastro_Cliente.SelectedIndex
                .Fields("X_DDD_TELEFONE_CLIENTE_OBRIGATORIO").Value = cmb_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente.SelectedIndex
                .Fields("X_VALIDAR_NATUREZA_SAIDA_GRADE_TRIBUTARIA").Value = cmb_Validar_Natureza_Saida_Grade_Tributaria.SelectedIndex
                .Fields("NR_PADRAO_ORDENACAO_ESTOQUE_PESQUISA_MATERIAIS").Value = cmb_Ordenacao_Estoque_Filiais.SelectedIndex
                .Fields("X_CRIAR_CONTA_CONTABIL_PLANO_TODAS_EMPRESAS").Value = cmb_GerarContaCTB_TodasEmpresas.SelectedIndex
                .Fields("X_VALIDAR_ENTIDADES_ESPECIFICAS_MATERIAL").Value = cmb_Validar_Entidades_Especificas_Material.SelectedIndex
                .Fields("X_VERIFICAR_LIMITE_PRODUTO_PF_ANTES_DT_VENCIMENTO_PF").Value = cmb_Verifica_Limite_Produto_PF_Antes_Data_Vencimento_PF.SelectedIndex
                .Fields("X_VERIFICAR_LIMITE_PRODUTO_EXERCITO_ANTES_DT_VENCIMENTO_EXERCITO").Value = cmbVerificaLimteProdutoExercitoAntesDataVencimentoExercito.SelectedIndex
                .Fields("X_VALIDAR_PESSOAS_AUTORIZADAS").Value = cmb_Validar_Pessoas_Autorizadas.SelectedIndex
                .Fields("X_PERMITE_ALTERAR_VEICULOS_NOVOS").Value = cmb_Permite_Alterar_Detalhamento_Veiculos_Novos.SelectedIndex
                .Fields("X_RATEAR_DESCONTO_PRODUTO_PROMOCAO").Value = cmbRatearDescontoProdutoPromocao.SelectedIndex
                .Fields("NR_METODO_PERIODO_CONTABIL").Value = cmb_Metodo_Periodo_Contabil.SelectedIndex
                .Fields("X_DESDOBRAMENTO_CUSTO_OBRIGATORIO").Value = cmb_Obrigatorio_Desdobrar_Custo.SelectedIndex
                .Fields("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").Value = cmb_Bloquear_Lcto_Dias_UltimaVenda.SelectedIndex
                .Fields("X_GERA_CODIGO_BARRAS_PRODUTOS_NOVOS").Value = cmb_Gerar_Codigo_Barras_Produtos_Novos.SelectedIndex
                .Fields("X_INFORMAR_MOTIVO_ALTERACAO_PRECO_VENDA").Value = cmb_Informar_Motivo_Alteracao_Preco_Venda.SelectedIndex
                .Fields("X_SUGERIR_ALMOXARIFADO_CONSULTA_ESTOQUE").Value = cmb_Sugerir_Almoxarifado_Consulta_Estoque.SelectedIndex
                .Fields("X_ENVIAR_NOME_FANTASIA_EMAIL_NOTA_FISCAL").Value = cmb_EnviarNome_Fantasia_Email_Nota_Fiscal.SelectedIndex
                .Fields("X_CLIENTE_SIMPLIFICADO_BLOQUEAR_VENDAS_A_PRAZO").Value = cmb_Bloquear_Vendas_Prazo.SelectedIndex
                .Fields("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML").Value = cmbCodigoInternoImportacaoXML.SelectedIndex
                ' The update timestamp comes from Busca_DataHora_Servidor rather than from the
                ' local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_CONTA_GERENCIAL_OBRIGATORIA").Value = cmbInformarContaGerencial.SelectedIndex

                'NUMERICO
                If IsNumeric(txt_Nr_Tempo_Meses_Sugestao_Compra.Text) Then
                    ' The month count is written only when it is numeric. Otherwise the column
                    ' keeps the value already in the current row; on a new row it keeps whatever
                    ' default the recordset gives.
                    .Fields("NR_TEMPO_MESES_CALCULO_SUGESTAO_COMPRA").Value = txt_Nr_Tempo_Meses_Sugestao_Compra.Text
                End If


                'TEXTO
                If IsNumeric(txt_NrCopias_Danfe.Text) Then
                    ' Non-numeric or empty text falls back to 1 copy. For example, "2" stores 2
                    ' and "" stores 1.
                    .Fields("NR_COPIAS_GERAR_DANFE").Value = txt_NrCopias_Danfe.Text
                Else
                    .Fields("NR_COPIAS_GERAR_DANFE").Value = 1
                End If
                'Caminhos para Importar NFe
                If Trim(txt_Caminho_XML_NFe.Text) <> "" Then
                    ' Whitespace-only paths count as empty and are stored as database NULL rather
                    ' than as blank strings. The same rule applies to the CT-e and NFS-e paths
                    ' below.
                    .Fields("DS_CAMINHO_IMPORTAR_NFE").Value = txt_Caminho_XML_NFe.Text
                Else
                    .Fields("DS_CAMINHO_IMPORTAR_NFE").Value = System.DBNull.Value
                End If
                'Caminhos para Importar CT-e
                If Trim(txt_Caminho_CTe.Text) <> "" Then
                    .Fields("DS_CAMINHO_IMPORTAR_CTE").Value = txt_Caminho_CTe.Text
                Else
                    .Fields("DS_CAMINHO_IMPORTAR_CTE").Value = System.DBNull.Value
                End If
                'Caminhos para Exportar Arquivo NFSe
                If Trim(txt_Caminho_Arquivo_NFSe.Text) <> "" Then
                    .Fields("DS_CAMINHO_EXPORTAR_NFSE").Value = txt_Caminho_Arquivo_NFSe.Text
                Else
                    .Fields("DS_CAMINHO_EXPORTAR_NFSE").Value = System.DBNull.Value
                End If
                .Fields("X_USA_OPTIONS_CONSULTA_ESTOQUE").Value = cmb_Options_SQLServer.SelectedIndex
                .Fields("X_ENVIAR_EMAIL_RESPONDER_PARA_TODOS").Value = cmbMostrarCopias.SelectedIndex
                .Fields("X_AJUSTEIDENTITY").Value = cmb_AjustarIdentity.SelectedIndex
                .Fields("X_AJUSTEINDICE").Value = cmb_RebuildIndices.SelectedIndex
                ' These hour fields are written as raw text with no check, so the column type must
                ' accept whatever the box holds, including an empty string.
                .Fields("NR_HORA_EXECUTAR_INTEGRACAO_BASF").Value = txt_HrExportacaoBasf.Text
                .Fields("NR_HORA_EXECUTAR_INTEGRACAO_BAYER").Value = txt_HrExportacaoBayer.Text
                .Fields("NR_HORA_EXECUTAR_AJUSTES").Value = txt_HrExecucaoAjustes.Text
                .Fields("X_BACKUP_AUTOMATICO").Value = cmb_BackupAutomatico.SelectedIndex
                .Fields("NR_HORA_EXECUTAR_BACKUP").Value = txt_HrExecucaoBackup.Text
                .Fields("NR_DIAS_MANTER_BACKUP").Value = cmb_DiasManterBackup.SelectedIndex
                .Fields("DS_CAMINHO_SERVIDOR_BACKUP").Value = txt_CaminhoFisicoServidorBackup.Text
                .Fields("DS_DIRETORIO_GERACAO_ARQUIVOS_DANFE").Value = txtDiretorio.Text
                ' The DANFE time is kept only if the text is numeric; anything else becomes NULL.
                .Fields("DT_HORARIO_GERACAO_ARQUIVOS_DANFE").Value = If(
                    IsNumeric(txtHorario.Text),
                    txtHorario.Text,
                    DBNull.Value
                )
                ' The text is combined with today's date and parsed strictly as "yyyy-MM-dd
                ' HH:mm:ss". For example, "00:30:00" on a given day becomes that day at 00:30:00.
                ' Text that passes IsDate but lacks two-digit hour, minute and second makes
                ' ParseExact throw, which ends in the Catch.
                .Fields("DT_INTERVALO_GERACAO_ARQUIVOS").Value = If(
                    IsDate(txtDataIntervaloGeracaoArquivos.Text),
                    DateTime.ParseExact(String.Format("{0} {1}", DateTime.Now.ToString("yyyy-MM-dd"), txtDataIntervaloGeracaoArquivos.Text), "yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture),
                DBNull.Value)
                ' Empty text and non-positive numbers both store NULL. Only a positive value keeps
                ' the text; for example, "15" is stored and "0" gives NULL. Non-numeric text makes
                ' CDbl throw.
                .Fields("NR_INTERVALO_EZ").Value = If(txt_Nr_Intervalo_Ez.Text = "", DBNull.Value, If(CDbl(txt_Nr_Intervalo_Ez.Text) > 0, txt_Nr_Intervalo_Ez.Text, DBNull.Value))
                .Fields("NR_HORA_EXECUTAR_AUDITORIA").Value = txt_HoraExecucaoAuditoria.Text
                ' Colons are removed before the emptiness test so that an unfilled time mask such
                ' as "  :  " counts as empty and stores NULL. "08:30" is stored as typed.
                .Fields("HR_EXECUTAR_CARTA_COBRANCA").Value = If(Trim(txtMHoraExecucaoCartaCobranca.Text.Replace(":", "")) <> "", txtMHoraExecucaoCartaCobranca.Text, DBNull.Value)
                .Fields("X_LOCALIZAR_NATUREZA_AUTOMATICAMENTE").Value = cmbLocalizaNaturezaAutomatica.SelectedIndex
                .Fields("X_CONTABILIZA_TRANSFERENCIA_FILIAL_CONTAS").Value = cmbContabilizaTranferenciaFilialContas.SelectedIndex
                ' Text that IsDate rejects is stored as NULL rather than raising an error.
                .Fields("DT_GERACAO_ARQUIVOS").Value = If(IsDate(txtDataGeracaoArquivos.Text), txtDataGeracaoArquivos.Text, DBNull.Value)
                .Fields("X_ABRIR_DESDOBRAMENTO_CUSTO_IMPORTACAO_XML").Value = cmbAbrirDesdobramentoCustoImportacaoXml.SelectedIndex
                .Fields("X_UTILIZA_SCHEMAS_REFORMA_TRIBUTARIA").Value = cmbUtilizaReforma.SelectedIndex
                TbConfiguracao.Fields("NR_ORIGEM_GERACAO_XML").Value = cmbOrigemGeracaoXml.SelectedIndex

                ' Update commits every assignment above in one step. On an insert, the new row's
                ' key becomes readable from the recordset afterwards (see 352).
                .Update()

                ' From here on, only a subset of the saved options is copied into session-wide
                ' variables so the running session follows them at once. The other columns are not
                ' reloaded here.
                Nr_Formato_Letras = cmb_Formato_Letras.SelectedIndex

                ' The session ordering value is reduced to two states. Index 0 gives 0 and any
                ' other index gives 1; for example, index 2 also yields 1.
                If cmb_Ordenacao_Estoque_Filiais.SelectedIndex = 0 Then
                    Nr_Padrao_Ordenacao_Estoque_Pesquisa_Materiais = 0
                Else
                    Nr_Padrao_Ordenacao_Estoque_Pesquisa_Materiais = 1
                End If

                If cmb_Atualizar_Conta_Contabil_Entidade.SelectedIndex = 0 Then
                    X_Atualizar_Conta_Contabil = False
                Else
                    X_Atualizar_Conta_Contabil = True
                End If

                If cmb_Permitir_Alterar_Entidade_Saidas.SelectedIndex = 0 Then
                    X_Permitir_Alterar_Entidade_Saidas = False
                Else
                    X_Permitir_Alterar_Entidade_Saidas = True
                End If

                If cmb_Enviar_Email_NFe_Transportador.SelectedIndex = 0 Then
                    X_Enviar_Email_NFe_Transportador = False
                Else
                    X_Enviar_Email_NFe_Transportador = True
                End If

                If cmb_Controlar_Estoque_Servicos.SelectedIndex = 0 Then
                    X_Controlar_Estoque_Servicos = False
                Else
                    X_Controlar_Estoque_Servicos = True
                End If

                If cmb_Habilitar_Desconto_Quantidade.SelectedIndex = 0 Then
                    X_Utiliza_Desconto_Quantidade = False
                Else
                    X_Utiliza_Desconto_Quantidade = True
                End If

                If cmb_Novo_Registro_Item.SelectedIndex = 0 Then
                    X_Novo_Registro_Item = False
                Else
                    X_Novo_Registro_Item = True
                End If

                If cmb_Permitir_Item_Duplicado.SelectedIndex = 0 Then
                    X_Permitir_Item_Duplicado = False
                Else
                    X_Permitir_Item_Duplicado = True
                End If

                If cmb_Permitir_Item_Duplicado_Entradas.SelectedIndex = 0 Then
                    X_Permitir_Item_Duplicado_Entrada = False
                Else
                    X_Permitir_Item_Duplicado_Entrada = True
                End If

                If cmb_Bloquear_Registro_Edicao.SelectedIndex = 0 Then
                    X_Bloquear_Registros_Edicao = False
                Else
                    X_Bloquear_Registros_Edicao = True
                End If

                If cmb_Validar_Desconto_Marca.SelectedIndex = 0 Then
                    X_Validar_Desconto_Marca = False
                Else
                    X_Validar_Desconto_Marca = True
                End If

                If cmb_Visualizar_Pedidos_Outros_Vendedores.SelectedIndex = 0 Then
                    X_Bloquear_Visualizar_Pedidos_Outros_Vendedores = False
                Else
                    X_Bloquear_Visualizar_Pedidos_Outros_Vendedores = True
                End If

                If cmb_Visualizar_Orcamentos_Outros_Vendedores.SelectedIndex = 0 Then
                    X_Bloquear_Visualizar_Orcamentos_Outros_Vendedores = False
                Else
                    X_Bloquear_Visualizar_Orcamentos_Outros_Vendedores = True
                End If

                If cmb_Visualizar_NF_Outros_Vendedores.SelectedIndex = 0 Then
                    X_Bloquear_Visualizar_NF_Outros_Vendedores = False
                Else
                    X_Bloquear_Visualizar_NF_Outros_Vendedores = True
                End If

                If cmb_Permissoes_Usuario_Filial.SelectedIndex = 0 Then
                    X_Permissoes_Usuario_por_Filial = False
                Else
                    X_Permissoes_Usuario_por_Filial = True
                End If

                If cmb_Validar_Cliente_Filial.SelectedIndex = 0 Then
                    X_Validar_Clientes_Filial = False
                Else
                    X_Validar_Clientes_Filial = True
                End If

                If cmb_Validar_Natureza_Saida_Grade_Tributaria.SelectedIndex = 0 Then
                    X_Validar_Natureza_Saida_Grade_Tributaria = False
                Else
                    X_Validar_Natureza_Saida_Grade_Tributaria = True
                End If

                If cmb_Validar_Entidades_Especificas_Material.SelectedIndex = 0 Then
                    X_Validar_Entidades_Especificas_Material = False
                Else
                    X_Validar_Entidades_Especificas_Material = True
                End If

                If cmb_Verifica_Limite_Produto_PF_Antes_Data_Vencimento_PF.SelectedIndex = 0 Then
                    X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = False
                Else
                    X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = True
                End If

                If cmbVerificaLimteProdutoExercitoAntesDataVencimentoExercito.SelectedIndex = 0 Then
                    xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito = False
                Else
                    xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito = True
                End If

                If cmb_Validar_Pessoas_Autorizadas.SelectedIndex = 0 Then
                    X_Validar_Pessoas_Autorizadas = False
                Else
                    X_Validar_Pessoas_Autorizadas = True
                End If

                If cmbRatearDescontoProdutoPromocao.SelectedIndex = 0 Then
                    X_Ratear_Desconto_Produto_Promocao = False
                Else
                    X_Ratear_Desconto_Produto_Promocao = True
                End If

                If cmb_Permite_Alterar_Detalhamento_Veiculos_Novos.SelectedIndex = 0 Then
                    X_Permite_Alterar_Veiculos_Novos = False
                Else
                    X_Permite_Alterar_Veiculos_Novos = True
                End If

                ' validarFiliaisPermitidas is kept equal to the branch-client validation flag just
                ' set at 296.
                validarFiliaisPermitidas = X_Validar_Clientes_Filial
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The user is told to log out and back in, since only the options copied above change
            ' in this session. The button pressed is not read, so saving is complete either way.
            MsgBox("Foram realizadas alterações na Configuração Padrão do Sistema." & vbCrLf &
                   "Para que as mudanças entrem em vigor faça logout e acesse novamente!", vbQuestion + vbOKCancel, My.Application.Info.Title)

            ' On an insert, the key comes from the recordset after Update. On an update, it is the
            ' code already shown in lbl_Cod.
            If Not IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = TbConfiguracao.Fields("CD_CONFIGURACAO").Value
            Else
                Codigo_Pesquisado = lbl_Cod.Text
            End If

            ' Codigo_Pesquisado holds the key of the row just written when Localizar is called.
            Localizar()

            ' This is read after Localizar, so the session copy count takes the text the box holds
            ' at that point. The assignment converts it implicitly, which needs numeric text.
            Nr_Copias_Danfe = txt_NrCopias_Danfe.Text
            ' This form's own status bar is reset, whereas the earlier progress messages went to
            ' frm_Principal's status bar.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (State 1) and positioned
            ' on a row, so CancelUpdate is not called on a closed or empty recordset.
            If TbConfiguracao.State = 1 AndAlso Not TbConfiguracao.BOF AndAlso Not TbConfiguracao.EOF Then TbConfiguracao.CancelUpdate()
            ' The error goes to Trata_Erros with this method's name added, and the form stays open
            ' with its entered values for another attempt.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
