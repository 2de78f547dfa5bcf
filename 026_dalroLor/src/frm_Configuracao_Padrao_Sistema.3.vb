' Loads one system-default configuration row into this form so it can be viewed. A caller first
' sets Codigo_Pesquisado and then calls Localizar. Localizar reads
' DBO.SEL_CONFIGURACOES_PADRAO_SISTEMA through the TbConfiguracao recordset and copies each column
' into the matching text box, label or combo box. Afterwards it sets the X_Usa_Atalho_Menu flag
' from the shortcut combo and calls Controla_Botoes with Evento.Pesquisar. The code is used up by
' the load, because it is reset to 0 before the row is read. Any exception along the way ends the
' load and is passed to Trata_Erros with the method name.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Linq.Expressions

Partial Public Class frm_Configuracao_Padrao_Sistema
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum Evento As Byte
        ''' <summary>
        ''' Only the "record shown" command is named here. Byte backing keeps the value 4 that
        ''' Localizar passes to Controla_Botoes.
        ''' </summary>
        Pesquisar = 4
    End Enum

    ''' <summary>
    ''' Fills every configuration control from the row whose CD_CONFIGURACAO equals
    ''' Codigo_Pesquisado. The controls are filled in order, so an exception part way through leaves
    ''' the later controls unchanged.
    ''' </summary>
    Private Sub Localizar()

        ' Every step, including the query and each conversion, runs inside this Try, so a failure
        ' on any field skips the rest of the method and goes to the Catch.
        Try
            ' A zero code means nothing was chosen to search for. The method then returns before
            ' touching the recordset or the status bar.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint with the waiting message before the query
            ' blocks the UI thread.
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim ssql As String

            With TbConfiguracao
                ' State 1 is ADO's adStateOpen. An already open recordset is closed first, because
                ' calling Open on an open Recordset raises an error.
                If .State = 1 Then .Close()
                ' The code is joined straight into the SQL text. For example, Codigo_Pesquisado =
                ' 7 gives "... WHERE (CD_CONFIGURACAO = 7)", which can match at most the rows
                ' holding that code.
                ssql = "SELECT * FROM DBO.SEL_CONFIGURACOES_PADRAO_SISTEMA WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                ' No connection argument is passed, so ADO uses the recordset's existing
                ' ActiveConnection. The recordset stays open with a dynamic cursor and pessimistic
                ' locking after this method returns.
                .Open(ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            End With

            ' The code is cleared right after the query, before the row count is checked. A second
            ' call therefore exits at the zero check unless the caller sets a new code, even when
            ' this search finds nothing.
            Codigo_Pesquisado = 0
            ssql = String.Empty

            ' With no row to show, Loading_Fim is called and the method returns. Every control
            ' keeps whatever it displayed before.
            If TbConfiguracao.RecordCount <= 0 Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            ' Each of these numeric fields is copied only when IsNumeric accepts it. A null
            ' (IsNumeric of DBNull is False) or a non-numeric value leaves the control's previous
            ' text in place instead of clearing it.
            If IsNumeric(TbConfiguracao.Fields("CD_CONFIGURACAO").Value) = True Then lbl_Cod.Text = TbConfiguracao.Fields("CD_CONFIGURACAO").Value
            If IsNumeric(TbConfiguracao.Fields("PR_CURVA_ABC_A").Value) = True Then txt_NrCurva_ABC_A.Text = TbConfiguracao.Fields("PR_CURVA_ABC_A").Value
            If IsNumeric(TbConfiguracao.Fields("PR_CURVA_ABC_B").Value) = True Then txt_NrCurva_ABC_B.Text = TbConfiguracao.Fields("PR_CURVA_ABC_B").Value
            If IsNumeric(TbConfiguracao.Fields("PR_CURVA_ABC_C").Value) = True Then txt_NrCurva_ABC_C.Text = TbConfiguracao.Fields("PR_CURVA_ABC_C").Value
            If IsNumeric(TbConfiguracao.Fields("NR_COPIAS_GERAR_DANFE").Value) = True Then txt_NrCopias_Danfe.Text = TbConfiguracao.Fields("NR_COPIAS_GERAR_DANFE").Value
            If IsNumeric(TbConfiguracao.Fields("NR_TEMPO_MESES_CALCULO_SUGESTAO_COMPRA").Value) = True Then txt_Nr_Tempo_Meses_Sugestao_Compra.Text = TbConfiguracao.Fields("NR_TEMPO_MESES_CALCULO_SUGESTAO_COMPRA").Value
            ' Date fields follow the same rule with IsDate: a null or unparsable value keeps the
            ' label's old text.
            If IsDate(TbConfiguracao.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = TbConfiguracao.Fields("DT_CADASTRO").Value
            If IsDate(TbConfiguracao.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = TbConfiguracao.Fields("DT_ATUALIZACAO").Value
            ' This field has no guard, so it must hold a value. A null cannot be turned into text
            ' here and throws, which jumps to the Catch and leaves every control below unfilled.
            txtNumeroPesquisaProduto.Text = TbConfiguracao.Fields("NR_REGISTROS_PESQUISA_PRODUTO").Value

            ' The path fields are copied only when not null. A null leaves the earlier text, which
            ' differs from the backup path further down, where a null clears the box.
            If IsDBNull(TbConfiguracao.Fields("DS_CAMINHO_IMPORTAR_NFE").Value) = False Then txt_Caminho_XML_NFe.Text = TbConfiguracao.Fields("DS_CAMINHO_IMPORTAR_NFE").Value
            If IsDBNull(TbConfiguracao.Fields("DS_CAMINHO_IMPORTAR_CTE").Value) = False Then txt_Caminho_CTe.Text = TbConfiguracao.Fields("DS_CAMINHO_IMPORTAR_CTE").Value
            If IsDBNull(TbConfiguracao.Fields("DS_DIRETORIO_GERACAO_ARQUIVOS_DANFE").Value) = False Then txtDiretorio.Text = TbConfiguracao.Fields("DS_DIRETORIO_GERACAO_ARQUIVOS_DANFE").Value
            If IsDBNull(TbConfiguracao.Fields("DT_HORARIO_GERACAO_ARQUIVOS_DANFE").Value) = False Then txtHorario.Text = TbConfiguracao.Fields("DT_HORARIO_GERACAO_ARQUIVOS_DANFE").Value
            If IsDBNull(TbConfiguracao.Fields("DS_CAMINHO_EXPORTAR_NFSE").Value) = False Then txt_Caminho_Arquivo_NFSe.Text = TbConfiguracao.Fields("DS_CAMINHO_EXPORTAR_NFSE").Value

            ' This is the only flag before the Catch-prone block with a null fallback: a null
            ' selects index 0.
            If IsDBNull(TbConfiguracao.Fields("X_UNIDADE_PRODUTIVA_OBRIGATORIA").Value) = False Then
                cmbUnidadeProdutivaObrigatoria.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_UNIDADE_PRODUTIVA_OBRIGATORIA").Value)
            Else
                cmbUnidadeProdutivaObrigatoria.SelectedIndex = 0
            End If

            ' From here on each flag goes through Convert.ToInt32. A Boolean value becomes 1 for
            ' True and 0 for False, which selects the combo's second or first item. A null throws
            ' InvalidCastException, and a number beyond the combo's items throws
            ' ArgumentOutOfRangeException. Either error stops the load in the Catch.
            cmb_Personaliza_Atalhos_Menu.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_USA_ATALHO_MENU").Value)
            cmbMovimentarEstoqueImportarNfce.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_MOVIMENTAR_ESTOQUE_IMPORTAR_NFCE").Value)
            cmb_Identificacao_Material_OBS.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_IDENTIFICACAO_MATERIAL_OBS").Value)
            cmb_Pequisa_Codigo_Identificacao_Vinculado.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").Value)
            ' No Convert call here: the field value goes through Visual Basic's implicit
            ' conversion to the Integer index. The stored number is therefore the item position,
            ' so 0 selects the first item.
            cmb_Formato_Letras.SelectedIndex = TbConfiguracao.Fields("NR_FORMATO_LETRAS").Value
            cmb_Mapa_Localizacao.SelectedIndex = TbConfiguracao.Fields("NR_MAPA_LOCALIZACAO").Value
            cmb_Novo_Registro_Item.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_NOVO_REGISTRO_GRAVAR_DETALHAMENTO").Value)
            cmb_Permitir_Item_Duplicado.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_ITEM_DUPLICADO").Value)
            cmb_Permitir_Item_Duplicado_Entradas.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_ITEM_DUPLICADO_ENTRADAS").Value)
            cmb_Permitir_Mesmo_Codigo_Barras.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA").Value)
            cmb_Exibir_Estoque_Pesquisa_Materiais.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS").Value)
            cmb_Exibir_Todos_Produtos_Promocao.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_MOSTRAR_TODOS_PRODUTOS_PROMOCAO").Value)
            cmb_Permitir_Mesmo_Codigo_Identificacao.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_PRODUTO_MESMO_CODIGO_IDENTIFICACAO").Value)
            cmb_Bloquear_Desconto.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_BLOQUEAR_DESCONTO_CABECALHO_ITEM").Value)
            cmb_Zerar_Desconto_Item.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ZERAR_DECONTO_ITEM").Value)
            cbxAtualizarCotacaoAutomaticaMoeda.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ATUALIZAR_MOEDA_AUTOMATICAMENTE").Value)
            cbxAtualizarValoresMoedasContratos.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ATUALIZAR_VALORES_MOEDA_CONTRATO_AUTOMATICAMENTE").Value)
            cmb_Recalcular_Custo_Contagem_Estoque.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_RECALCULAR_CUSTO_CONTAGEM").Value)
            cmb_Exibir_Conta_Dependente_Pesquisa_CTB.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_EXIBIR_CONTAS_DEPENDENTES_PESQUISA_CTB").Value)
            cmb_Lote_Consumo_Igual_Lote_Produzido_OP.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO").Value)
            ' The NR_ fields loaded with Convert.ToInt32 are numbers rather than flags. The stored
            ' value is used directly as the item position, so it must lie within the combo's list.
            cmb_Filtro_Padrao_Montagem_Carga.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_FILTRO_PADRAO_MONTAGEM_CARGA").Value)
            cmb_Digitar_NrQuantidade_Conferencia.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_DIGITAR_QUANTIDADE_CONFERENCIA_PRODUTOS").Value)
            cmb_Contabiliza_Titulo_Outra_Filial.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CONTABILIZA_BAIXA_OUTRA_FILIAL").Value)
            cmb_Exibir_Adiantamento_Todas_Filiais.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_EXIBIR_ADIANTAMENTO_TODAS_FILIAIS").Value)
            cmb_Conta_Corrente_Obrigatorio_Rel_Financeiro.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CONTA_CORRENTE_OBRIGATORIA_REL_FINANCEIRO_EXTRATO").Value)
            cmb_Cod_Identificacao_Duplicado.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO").Value)
            cmb_Cod_Identificacao_Igual_CodBarras_Duplicado.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_CODBARRA_DETALHAMENTO").Value)
            cmb_Bloquear_Registro_Edicao.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_BLOQUEAR_REGISTROS_EM_EDICAO").Value)
            cmb_Permitir_CNPJ_Duplicado.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_ENTIDADE_DUPLICADA").Value)
            cmb_Controlar_Estoque_Servicos.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CONTROLAR_ESTOQUE_SERVICOS").Value)
            cmb_Permitir_Alterar_Entidade_Saidas.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITIR_ALTERAR_CLIENTE_LANCAMENTOS_SAIDA").Value)
            cmb_Enviar_Email_NFe_Transportador.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ENVIAR_EMAIL_TRANSPORTADOR").Value)
            cmb_Contabilizar_Lancamentos.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CONTABILIZAR").Value)
            cmb_Atualizar_Conta_Contabil_Entidade.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ATUALIZAR_CONTA_CONTABIL_ATUALIZAR_ENTIDADE").Value)
            cmb_Validar_Desconto_Marca.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VALIDAR_DESCONTO_MARCA").Value)
            cmb_Visualizar_Pedidos_Outros_Vendedores.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VENDEDOR_VISUALIZA_SOMENTE_PEDIDOS_PROPRIOS").Value)
            cmb_Visualizar_Orcamentos_Outros_Vendedores.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VENDEDOR_VISUALIZA_SOMENTE_ORCAMENTOS_PROPRIOS").Value)
            cmb_Visualizar_NF_Outros_Vendedores.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VENDEDOR_VISUALIZA_SOMENTE_NOTA_VENDA_PROPRIOS").Value)
            cmb_Exibir_Produto_Inativo_Consulta_Estoque.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_EXIBIR_PRODUTO_INATIVO_CONSULTA_ESTOQUE").Value)
            cmb_Atualizar_OBS_Serie_Item.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ATUALIZAR_OBSERVACAO_ITEM_SERIE").Value)
            cmb_Permissoes_Usuario_Filial.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMISSAO_USUARIO_FILIAL").Value)
            cmb_Imprimir_Boleto_Gerar_Danfe.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_IMPRIMIR_BOLETO_GERAR_DANFE").Value)
            cmb_EnviarNFAutomatico.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ENVIAR_EMAIL_NOTAS_FATURAMENTO").Value)
            cmb_Obrigatorio_Informar_Email_Cadastro_Cliente.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_EMAIL_CLIENTE_OBRIGATORIO").Value)
            cmb_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_DDD_TELEFONE_CLIENTE_OBRIGATORIO").Value)
            cmb_Validar_Natureza_Saida_Grade_Tributaria.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VALIDAR_NATUREZA_SAIDA_GRADE_TRIBUTARIA").Value)
            ' Like the other unconverted assignments, the stored number is taken as the list
            ' position through implicit conversion.
            cmb_Ordenacao_Estoque_Filiais.SelectedIndex = TbConfiguracao.Fields("NR_PADRAO_ORDENACAO_ESTOQUE_PESQUISA_MATERIAIS").Value
            cmb_GerarContaCTB_TodasEmpresas.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CRIAR_CONTA_CONTABIL_PLANO_TODAS_EMPRESAS").Value)
            cmb_Validar_Entidades_Especificas_Material.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VALIDAR_ENTIDADES_ESPECIFICAS_MATERIAL").Value)
            cmb_Verifica_Limite_Produto_PF_Antes_Data_Vencimento_PF.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VERIFICAR_LIMITE_PRODUTO_PF_ANTES_DT_VENCIMENTO_PF").Value)
            cmbVerificaLimteProdutoExercitoAntesDataVencimentoExercito.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VERIFICAR_LIMITE_PRODUTO_EXERCITO_ANTES_DT_VENCIMENTO_EXERCITO").Value)
            cmb_Validar_Pessoas_Autorizadas.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VALIDAR_PESSOAS_AUTORIZADAS").Value)
            cmb_Permite_Alterar_Detalhamento_Veiculos_Novos.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_PERMITE_ALTERAR_VEICULOS_NOVOS").Value)
            cmbRatearDescontoProdutoPromocao.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_RATEAR_DESCONTO_PRODUTO_PROMOCAO").Value)
            cmb_Metodo_Conferencia_Produtos.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS").Value)
            cmb_Metodo_Conferencia_Produtos_NF_Entrada.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS_NF_ENTRADA").Value)
            cmb_Metodo_Conferencia_Produtos_NF_Entrada_TRF.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS_NF_ENTRADA_TRF").Value)
            cmb_Metodo_Conferencia_Produtos_NF_Faturamento.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS_NF_VENDA").Value)
            cmb_Metodo_Conferencia_Produtos_Outras_NF.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS_OUTRAS_NF").Value)
            cmb_Metodo_Conferencia_Produtos_PDV.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS_PDV").Value)
            cmb_Metodo_Conferencia_Produtos_Contagem.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_CONFERENCIA_PRODUTOS_CONTAGEM").Value)
            cmb_Obrigatorio_Informa_Classificacao_Cliente.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CLASSIFICACAO_CLIENTE_OBRIGATORIO").Value)
            cmb_Obrigatorio_Informa_Grupo_Cliente.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_GRUPO_CLIENTE_OBRIGATORIO").Value)
            cmb_Habilitar_Desconto_Quantidade.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_UTILIZAR_DESCONTO_QUANTIDADE").Value)
            cmb_Atualiza_Tabela_Preco_Valor_Venda_Produto.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ATUALIZAR_TABELA_PRECO_ALTERAR_VL_VENDA_PRODUTO").Value)
            cmb_Gravar_Codigo_Vendedor_Externo_Cadastro_do_Novo_Cliente.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_GRAVAR_CODIGO_VENDEDOR_EXTERNO_CADASTRO_NOVO_CLIENTE").Value)
            cmb_Validar_Cliente_Filial.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_VALIDAR_CLIENTES_FILIAL").Value)
            cmb_Gravar_Serie_ao_Digitar.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_GRAVAR_SERIE_AO_DIGITAR").Value)
            cmb_Obrigatorio_Desdobrar_Custo.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_DESDOBRAMENTO_CUSTO_OBRIGATORIO").Value)
            cmb_EnviarNome_Fantasia_Email_Nota_Fiscal.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ENVIAR_NOME_FANTASIA_EMAIL_NOTA_FISCAL").Value)
            cmb_Metodo_Periodo_Contabil.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("NR_METODO_PERIODO_CONTABIL").Value)
            cmb_Gerar_Codigo_Barras_Produtos_Novos.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_GERA_CODIGO_BARRAS_PRODUTOS_NOVOS").Value)
            cmb_Informar_Motivo_Alteracao_Preco_Venda.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_INFORMAR_MOTIVO_ALTERACAO_PRECO_VENDA").Value)
            cmb_Sugerir_Almoxarifado_Consulta_Estoque.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_SUGERIR_ALMOXARIFADO_CONSULTA_ESTOQUE").Value)
            cmb_Bloquear_Lcto_Dias_UltimaVenda.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").Value)
            cmb_Bloquear_Vendas_Prazo.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CLIENTE_SIMPLIFICADO_BLOQUEAR_VENDAS_A_PRAZO").Value)
            cmbAbrirDesdobramentoCustoImportacaoXml.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ABRIR_DESDOBRAMENTO_CUSTO_IMPORTACAO_XML").Value)
            cmbCodigoInternoImportacaoXML.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML").Value)
            cmb_Options_SQLServer.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_USA_OPTIONS_CONSULTA_ESTOQUE").Value)
            cmbMostrarCopias.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_ENVIAR_EMAIL_RESPONDER_PARA_TODOS").Value)
            ' The hour fields go to their text boxes unguarded, so each must be non-null for the
            ' load to continue past this point.
            txt_HrExportacaoBasf.Text = TbConfiguracao.Fields("NR_HORA_EXECUTAR_INTEGRACAO_BASF").Value
            txt_HrExecucaoAjustes.Text = TbConfiguracao.Fields("NR_HORA_EXECUTAR_AJUSTES").Value
            txt_HrExportacaoBayer.Text = TbConfiguracao.Fields("NR_HORA_EXECUTAR_INTEGRACAO_BAYER").Value
            cmb_BackupAutomatico.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_BACKUP_AUTOMATICO").Value)
            cmb_AjustarIdentity.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_AJUSTEIDENTITY").Value)
            cmb_RebuildIndices.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_AJUSTEINDICE").Value)
            txt_HrExecucaoBackup.Text = TbConfiguracao.Fields("NR_HORA_EXECUTAR_BACKUP").Value
            ' The stored number is an item position, not a day count. For example, a value of 2
            ' selects the third entry of cmb_DiasManterBackup, whatever number of days that entry
            ' shows.
            cmb_DiasManterBackup.SelectedIndex = TbConfiguracao.Fields("NR_DIAS_MANTER_BACKUP").Value
            ' Unlike the earlier path fields, a null backup path clears the box, so no path from a
            ' previous record remains visible.
            If Not TbConfiguracao.Fields("DS_CAMINHO_SERVIDOR_BACKUP").Value Is DBNull.Value Then
                txt_CaminhoFisicoServidorBackup.Text = TbConfiguracao.Fields("DS_CAMINHO_SERVIDOR_BACKUP").Value
            Else
                txt_CaminhoFisicoServidorBackup.Text = String.Empty
            End If

            ' A null interval shows "0" rather than keeping old text or leaving the box empty.
            If Not TbConfiguracao.Fields("NR_INTERVALO_EZ").Value Is DBNull.Value Then
                txt_Nr_Intervalo_Ez.Text = TbConfiguracao.Fields("NR_INTERVALO_EZ").Value
            Else
                txt_Nr_Intervalo_Ez.Text = "0"
            End If
            txt_HoraExecucaoAuditoria.Text = TbConfiguracao.Fields("NR_HORA_EXECUTAR_AUDITORIA").Value

            ' A null collection-letter hour has no else branch, so the masked box keeps its
            ' previous contents.
            If Not TbConfiguracao.Fields("HR_EXECUTAR_CARTA_COBRANCA").Value Is DBNull.Value Then
                Me.txtMHoraExecucaoCartaCobranca.Text = TbConfiguracao.Fields("HR_EXECUTAR_CARTA_COBRANCA").Value
            End If


            cmbInformarContaGerencial.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CONTA_GERENCIAL_OBRIGATORIA").Value)
            cmbLocalizaNaturezaAutomatica.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_LOCALIZAR_NATUREZA_AUTOMATICAMENTE").Value)
            cmbContabilizaTranferenciaFilialContas.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_CONTABILIZA_TRANSFERENCIA_FILIAL_CONTAS").Value)
            If IsDate(TbConfiguracao.Fields("DT_GERACAO_ARQUIVOS").Value) = True Then txtDataGeracaoArquivos.Text = TbConfiguracao.Fields("DT_GERACAO_ARQUIVOS").Value
            ' The value is cast with DirectCast to DateTime and only its time part is shown. For
            ' example, a stored 1900-01-01 02:30:00 displays as "02:30:00". The cast needs the
            ' boxed value to actually be a DateTime.
            If IsDate(TbConfiguracao.Fields("DT_INTERVALO_GERACAO_ARQUIVOS").Value) = True Then txtDataIntervaloGeracaoArquivos.Text = DirectCast(TbConfiguracao.Fields("DT_INTERVALO_GERACAO_ARQUIVOS").Value, DateTime).ToString("HH:mm:ss")
            ' As with the other unconverted numbers, the stored value is the list position used
            ' for cmbOrigemGeracaoXml.
            cmbOrigemGeracaoXml.SelectedIndex = TbConfiguracao.Fields("NR_ORIGEM_GERACAO_XML").Value
            ' A null in this flag selects index 0. Any other value goes through Convert.ToInt32
            ' like the flags above.
            If IsDBNull(TbConfiguracao.Fields("X_UTILIZA_SCHEMAS_REFORMA_TRIBUTARIA").Value) = False Then
                cmbUtilizaReforma.SelectedIndex = Convert.ToInt32(TbConfiguracao.Fields("X_UTILIZA_SCHEMAS_REFORMA_TRIBUTARIA").Value)
            Else
                cmbUtilizaReforma.SelectedIndex = 0
            End If

            ' The second status message and DoEvents let the bar show progress before the user
            ' labels and button state are set.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' The two login labels are filled only when their fields are not null. Otherwise they
            ' keep their earlier text.
            If IsDBNull(TbConfiguracao.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = TbConfiguracao.Fields("DS_LOGIN").Value
            If IsDBNull(TbConfiguracao.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = TbConfiguracao.Fields("DS_LOGINAT").Value

            ' The flag is read back from the combo rather than the field. It is set after the
            ' combo has been filled, so index 0 gives False and any other index gives True.
            If cmb_Personaliza_Atalhos_Menu.SelectedIndex = 0 Then
                X_Usa_Atalho_Menu = False
            Else : X_Usa_Atalho_Menu = True
            End If

            ' The button state changes only after every field has loaded without error. An
            ' exception earlier skips this call and leaves the buttons in their prior state.
            Call Controla_Botoes(Evento.Pesquisar)

            ' "Pronto." is set only on this path, where every step succeeded. The empty-result
            ' exit and the Catch do not set it.
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' The report joins the exception message with the current method's name, which
            ' resolves to "Localizar", and passes the form's name and Nothing as the other two
            ' arguments of Trata_Erros.
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
