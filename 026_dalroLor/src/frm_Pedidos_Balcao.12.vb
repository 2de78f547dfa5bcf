' Duplicates the order loaded on the counter-order form into a new order, copying the header first
' and then every child table under the new order's code. Each copy is an INSERT ... SELECT that
' reads the source rows by the code in lbl_Cod and writes them with the new code held in
' Codigo_Pesquisado. The header must be inserted first because Busca_Identity supplies the key
' that every later child insert uses as CD_PEDIDO. Items are copied one row at a time so that each
' gets its nature code and tax classification looked up again; most other tables are copied as
' they are. Payments, service tax bases and the totals procedure follow, and the form then reloads
' through Localizar.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Entities.Contabilidade

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole copy from the button click, with the status bar showing progress. Validation
    ''' and confirmation come first, then the header insert, then the child inserts in a fixed
    ''' order, and finally the recalculations and the reload.
    ''' </summary>
    Private Sub Copiar_Registro() Handles btn_Copiar.Click

        ' Any exception from any step lands in the single Catch at the end. This includes a failed
        ' CInt on a form field or a failed database command. Steps already executed before the
        ' failure are not undone by anything in this method.
        Try

            ' Guards every later step, because lbl_Cod.Text is spliced directly into each WHERE
            ' clause below. For example, an empty label or text like "abc" shows the message and
            ' stops before any SQL runs.
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Stops without a message of its own when Get_Entidade_Inativa returns False for the
            ' client in txt_Cliente. If that textbox is not numeric, CInt throws and the Catch
            ' reports the error instead.
            If Get_Entidade_Inativa(CInt(txt_Cliente.Text), Me.Name) = False Then Exit Sub

            ' The user confirms only after the loaded-record and inactive-entity checks pass.
            ' Answering No leaves the database untouched.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Checks the minimum sale value against the source order, its wallet code and its
            ' payment-form code, all read from the form. A False result aborts the copy even after
            ' the user has confirmed it.
            If verificaValorMinimoVendaPedido(CInt(lbl_Cod.Text), CInt(txt_Carteira.Text), CInt(txt_FrPagto.Text), Me.Name) = False Then
                Exit Sub
            End If

            ' Status messages use the shared frm_Principal status bar. DoEvents lets it repaint,
            ' because the copy runs synchronously on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()

            ' Copies the header row by position: the Nth column in the INSERT list receives the
            ' Nth expression in the SELECT list. Adding or removing a column therefore means
            ' editing both lists at the same place. Every column is copied from the source except
            ' these: CD_USUARIO and CD_USUARIOAT get Codigo_Usuario, CD_STATUS gets 1, DT_CADASTRO
            ' and DT_ATUALIZACAO get GETDATE(), and CD_ORIGEM_DADOS gets 1. For example, with
            ' Codigo_Usuario = 7, the SELECT starts "CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE,
            ' CD_MOEDA, 7, 7, 1, CD_TIPO_PEDIDO".
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS " +
                            "(CD_CARTEIRA, " +
                            "CD_FORMA_PAGAMENTO, " +
                            "CD_FRETE, " +
                            "CD_MOEDA, " +
                            "    CD_USUARIO, " +
                            "            CD_USUARIOAT, " +
                            "      CD_STATUS, " +
                            "CD_TIPO_PEDIDO, " +
                            "CD_OBRA, " +
                            "CD_VENDEDOR, " +
                            "CD_VENDEDOR_INDICADOR, " +
                            "DT_EMISSAO, " +
                            "DT_ENTREGA, " +
                            "DT_CADASTRO, " +
                            "DT_ATUALIZACAO, " +
                            "DS_OBS, " +
                            "DS_DESTINO, " +
                            "NR_ITENS, " +
                            "VL_FRETE, " +
                            "VL_FRETE_FOB, " +
                            "VL_TOTAL, " +
                            "CD_CLIENTE, " +
                            "NR_ORDEM_CARGA, " +
                            "DT_CARREGAMENTO, " +
                            "CD_EMPRESA, " +
                            "CD_FILIAL, " +
                            "DS_ATENCAO, " +
                            "PR_DESCONTO, " +
                            "VL_DESCONTO, " +
                            "CD_TRANSPORTADOR, " +
                            "NR_ORDEM_COMPRA, " +
                            "VL_PRODUTOS, " +
                            "VL_BASE_ICMS, " +
                            "VL_BASE_ICMS_SUBST, " +
                            "VL_BASE_IPI, " +
                            "Vl_ICMS, " +
                            "Vl_ICMS_SUBST, " +
                            "Vl_IPI, " +
                            "VL_PIS, " +
                            "VL_COFINS, " +
                            "VL_PRE_EMPREGO, " +
                            "CD_TRANSPORTADOR_REDESPACHO, " +
                            "DS_CLASSIFICACAO, " +
                            "NR_QUANTIDADE, " +
                            "VL_OUTRAS, " +
                            "CD_PRAZO_ENTREGA, " +
                            "VL_MATERIAIS, " +
                            "VL_SERVICOS, " +
                            "VL_INSS, " +
                            "VL_CSLL, " +
                            "VL_PIS_SERVICOS, " +
                            "VL_COFINS_SERVICOS, " +
                            "VL_IMPOSTO_RETIDO_SERVICOS, " +
                            "Vl_ISS, " +
                            "VL_IRRF, " +
                            "VL_BASE_ISS, " +
                            "CD_NEGOCIADOR, " +
                            "DS_VALIDADE, " +
                            "DS_IMPOSTOS, " +
                            "NR_PESO_BRUTO, " +
                            "NR_PESO_LIQUIDO, " +
                            "VL_COTACAO, " +
                            "VL_DESCONTO_ITENS, " +
                            "DS_OBS_INTERNA, " +
                            "CD_ORIGEM_DADOS, " +
                            "NR_ITEM_ENDERECO_ENTREGA_NF, " +
                            "VL_BASE_CBS, " +
                            "VL_CBS, " +
                            "VL_BASE_IMPOSTO_SELETIVO, " +
                            "VL_IMPOSTO_SELETIVO, " +
                            "VL_BASE_IBS_ESTADUAL, " +
                            "VL_IBS_ESTADUAL, " +
                            "VL_BASE_IBS_MUNICIPAL, " +
                            "VL_IBS_MUNICIPAL, " +
                            "VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS " +
                            ")" +
                            "SELECT                       CD_CARTEIRA, " +
                            "CD_FORMA_PAGAMENTO, " +
                            "CD_FRETE, " +
                            "CD_MOEDA, " & Codigo_Usuario.ToString & ", " & Codigo_Usuario.ToString & ", 1,         CD_TIPO_PEDIDO, " +
                            "CD_OBRA, " +
                            "CD_VENDEDOR, " +
                            "CD_VENDEDOR_INDICADOR, " +
                            "DT_EMISSAO, " +
                            "DT_ENTREGA, " +
                            "GETDATE(),   GETDATE(),      DS_OBS, " +
                            "DS_DESTINO, " +
                            "NR_ITENS, " +
                            "VL_FRETE, " +
                            "VL_FRETE_FOB, " +
                            "VL_TOTAL, " +
                            "CD_CLIENTE, " +
                            "NR_ORDEM_CARGA, " +
                            "DT_CARREGAMENTO, " +
                            "CD_EMPRESA, " +
                            "CD_FILIAL, " +
                            "DS_ATENCAO, " +
                            "PR_DESCONTO, " +
                            "VL_DESCONTO, " +
                            "CD_TRANSPORTADOR, " +
                            "NR_ORDEM_COMPRA, " +
                            "VL_PRODUTOS, " +
                            "VL_BASE_ICMS, " +
                            "VL_BASE_ICMS_SUBST, " +
                            "VL_BASE_IPI, " +
                            "Vl_ICMS, " +
                            "Vl_ICMS_SUBST, " +
                            "Vl_IPI, " +
                            "VL_PIS, " +
                            "VL_COFINS, " +
                            "VL_PRE_EMPREGO, " +
                            "CD_TRANSPORTADOR_REDESPACHO, " +
                            "DS_CLASSIFICACAO, " +
                            "NR_QUANTIDADE, " +
                            "VL_OUTRAS, " +
                            "CD_PRAZO_ENTREGA, " +
                            "VL_MATERIAIS, " +
                            "VL_SERVICOS, " +
                            "VL_INSS, " +
                            "VL_CSLL, " +
                            "VL_PIS_SERVICOS, " +
                            "VL_COFINS_SERVICOS, " +
                            "VL_IMPOSTO_RETIDO_SERVICOS, " +
                            "Vl_ISS, " +
                            "VL_IRRF, " +
                            "VL_BASE_ISS, " +
                            "CD_NEGOCIADOR, " +
                            "DS_VALIDADE, " +
                            "DS_IMPOSTOS, " +
                            "NR_PESO_BRUTO, " +
                            "NR_PESO_LIQUIDO, " +
                            "VL_COTACAO, " +
                            "VL_DESCONTO_ITENS, " +
                            "DS_OBS_INTERNA, " +
                            "1, " +
                            "              NR_ITEM_ENDERECO_ENTREGA_NF, " +
                            "VL_BASE_CBS, " +
                            "VL_CBS, " +
                            "VL_BASE_IMPOSTO_SELETIVO, " +
                            "VL_IMPOSTO_SELETIVO, " +
                            "VL_BASE_IBS_ESTADUAL, " +
                            "VL_IBS_ESTADUAL, " +
                            "VL_BASE_IBS_MUNICIPAL, " +
                            "VL_IBS_MUNICIPAL, " +
                            "VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS " +
                            " FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " + lbl_Cod.Text + ")")

            ' The value returned here is treated as the new order's key. It is stamped as
            ' CD_PEDIDO into every child row below and passed to the payment, tax and totals
            ' steps. It stays in Codigo_Pesquisado when Localizar runs at the end.
            Codigo_Pesquisado = Busca_Identity("TBL_PEDIDOS")

            ' StrSql holds only the SELECT used to open Rs. The INSERT commands are built inline
            ' in each Execute call.
            Dim StrSql As String
            ' One recordset is reused for both the item pass and the service pass. It is closed
            ' between them and closed for good near the end.
            Dim Rs As Recordset = New Recordset
            ' Rs shares CnBanco with the Execute calls, so the inserts and the reads go through
            ' the same connection.
            Rs.ActiveConnection = CnBanco
            ' A client-side cursor makes ADO fill RecordCount with the real row count. The
            ' RecordCount > 0 checks below depend on that value.
            Rs.CursorLocation = CursorLocationEnum.adUseClient

            ' The item copy follows the header because each item insert needs Codigo_Pesquisado.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With Rs

                ' Rs is new at this point, so the check matters only if this block is reused. The
                ' same guard appears again before the services query.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' Reads the source order's items only so the loop can visit each one. The data
                ' that gets copied is re-read by each row's INSERT ... SELECT.
                StrSql = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " + lbl_Cod.Text
                ' Abrir_RecordSet opens Rs with StrSql. It also receives the current method name
                ' and the form name.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, StrSql)
                StrSql = String.Empty

                ' With no items, the loop is skipped and the copy continues with services.
                If .RecordCount > 0 Then

                    ' Items are inserted one per loop pass, not with a single set-based statement.
                    ' This is because the nature code and the tax classification are looked up
                    ' again for each item's material.
                    While Not .EOF

                        ' The nature code comes from the client in txt_Cliente, the session's
                        ' branch and company codes, and this item's CD_MATERIAL. It replaces the
                        ' source item's CD_CME in the copy.
                        Dim codigoNatureza = Me.ObterCodigoNatureza(CInt(txt_Cliente.Text), Codigo_Filial,
                                                                    Codigo_Empresa, CInt(.Fields("CD_MATERIAL").Value))
                        ' Reads DS_CME from TBL_CME for the code just found. The FormatarTexto
                        ' result is spliced unquoted into the SELECT list, so it must already be a
                        ' complete SQL value expression.
                        Dim descricaoNaturezaMercadoria = FormatarTexto(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", String.Format("CD_CME = {0}", codigoNatureza)))
                        ' The classification is read through ?. at the insert. If this returns
                        ' Nothing, FormatarTexto receives Nothing for both IBS/CBS columns instead
                        ' of the insert throwing.
                        Dim classificacaoTributaria = Me.ObterClassificacaoTributaria(codigoNatureza)

                        ' Inserts one item under the new order, matching columns by position just
                        ' like the header. CD_ITEM is kept, so item numbers in the copy equal
                        ' those in the source, and the commission and technical-info copies below
                        ' rely on that to line up. Several columns are overridden: the users get
                        ' Codigo_Usuario, both dates get GETDATE(), CD_CME and DS_CME get the
                        ' values looked up above, and CD_CST_IBS_CBS and
                        ' CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS come from the classification. Every
                        ' other column is copied. The WHERE clause limits the source to this
                        ' recordset row's CD_ITEM.
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS " +
                                        "(CD_PEDIDO, " +
                                        "                CD_ITEM, " +
                                        "CD_MATERIAL, " +
                                        "CD_USUARIO, " +
                                        "            CD_USUARIOAT, " +
                                        "          DT_CADASTRO, " +
                                        "DT_ATUALIZACAO, " +
                                        "CD_CME, " +
                                        "                   DS_CME, " +
                                        "                      DS_MATERIAL, " +
                                        "DS_UNIDADE, " +
                                        "NR_QUANTIDADE, " +
                                        "VL_UNITARIO, " +
                                        "VL_TOTAL, " +
                                        "NR_PESO, " +
                                        "DS_MOTIVO_VL_UNITARIO, " +
                                        "CD_LOTE, " +
                                        "CD_ALMOXARIFADO, " +
                                        "PR_COMISSAO, " +
                                        "PR_DESCONTO, " +
                                        "VL_DESCONTO, " +
                                        "CD_VENDEDOR, " +
                                        "CD_VENDEDOR_INDICADOR, " +
                                        "DT_ENTREGA, " +
                                        "CD_TIPO_EMBALAGEM, " +
                                        "AL_ICMS, " +
                                        "PR_REDUCAO, " +
                                        "AL_IPI, " +
                                        "DS_OBS, " +
                                        "Al_ICMS_SUBST, " +
                                        "AL_MARGEM_SUBST, " +
                                        "AL_PIS, " +
                                        "AL_COFINS, " +
                                        "VL_BASE_ICMS, " +
                                        "VL_BASE_ICMS_SUBST, " +
                                        "VL_ICMS, " +
                                        "VL_ICMS_SUBST, " +
                                        "VL_BASE_IPI, " +
                                        "Vl_IPI, " +
                                        "Vl_PIS, " +
                                        "Vl_COFINS, " +
                                        "VL_COMISSAO, " +
                                        "VL_DESCONTO_ITEM, " +
                                        "VL_FRETE, " +
                                        "VL_SEGURO, " +
                                        "VL_OUTRAS, " +
                                        "VL_DESCONTO_RATEADO, " +
                                        "VL_PRE_EMPREGO, " +
                                        "VL_ROYLATIE, " +
                                        "VL_UNITARIO_MOEDA, " +
                                        "VL_TOTAL_MOEDA, " +
                                        "NR_PESO_LIQUIDO, " +
                                        "CD_ENTIDADE_VENDA_ORDEM, " +
                                        "DS_ESPECIE_VOLUME, " +
                                        "DS_MARCA_VOLUME, " +
                                        "NR_QUANTIDADE_VOLUME, " +
                                        "NR_PESO_LIQUIDO_VOLUME, " +
                                        "NR_PESO_BRUTO_VOLUME, " +
                                        "NR_VOLUME, " +
                                        "DS_UNIDADE_VOLUME, " +
                                        "CD_ID_VOLUME, " +
                                        "X_PROMOCAO, " +
                                        "CD_TABELA_PRECO, " +
                                        "VL_DESCONTO_AUTOMATICO, " +
                                        "PR_DESCONTO_AUTOMATICO, " +
                                        "NR_QUANTIDADE_FATURADA, " +
                                        "VL_UNITARIO_VENDA, " +
                                        "AL_ICMS_ANTIGA, " +
                                        "VL_BASE_II, " +
                                        "VL_II, " +
                                        "PR_REDUCAO_ST, " +
                                        "CD_CLASSIFICACAO_ENTIDADE, " +
                                        "VL_M2, " +
                                        "VL_BASE_PIS, " +
                                        "VL_BASE_COFINS, " +
                                        "NR_ALTURA_ITEM, " +
                                        "NR_LARGURA_ITEM, " +
                                        "VL_FRETE_FOB, " +
                                        "VL_M2_CALCULADO, " +
                                        "VL_UNITARIO_FRETE, " +
                                        "DS_COMANDO, " +
                                        "DS_MODELO, " +
                                        "VL_MARGEM_CALCULADA, " +
                                        "PR_MARGEM_CALCULADA, " +
                                        "PR_LUCRO_CALCULADO, " +
                                        "VL_UNITARIO_LIQUIDO, " +
                                        "VL_TOTAL_LIQUIDO, " +
                                        "VL_RECEITA_PIS_COFINS, " +
                                        "CD_UNIDADE_INDICE, " +
                                        "CD_NOME_PROMOCAO, " +
                                        "DT_INICIO_PROMOCAO, " +
                                        "DT_FIM_PROMOCAO, " +
                                        "DS_DESCONTO_CASCATA, " +
                                        "CD_USUARIO_AUTORIZOU_DESCONTO, " +
                                        "VL_UNITARIO_ST, " +
                                        "VL_FCP_ST, " +
                                        "VL_FCP_ICMS, " +
                                        "AL_FCP, " +
                                        "AL_FCP_ST, " +
                                        "NR_ALTURA, " +
                                        "NR_COMPRIMENTO, " +
                                        "NR_ESPESSURA, " +
                                        "NR_LARGURA, " +
                                        "NR_QUANTIDADE_METRAGEM, " +
                                        "NR_INDICE_PESO, " +
                                        "NR_CORTE, " +
                                        "NR_DENSIDADE, " +
                                        "AL_CBS, " +
                                        "AL_IBS_ESTADUAL, " +
                                        "AL_IBS_MUNICIPAL, " +
                                        "AL_IMPOSTO_SELETIVO, " +
                                        "AL_REDUCAO_IBS_ESTADUAL, " +
                                        "AL_REDUCAO_IBS_MUNICIPAL, " +
                                        "AL_REDUCAO_CBS, " +
                                        "VL_BASE_CBS, " +
                                        "VL_BASE_IBS_ESTADUAL, " +
                                        "VL_BASE_IBS_MUNICIPAL, " +
                                        "VL_BASE_IMPOSTO_SELETIVO, " +
                                        "VL_CBS, " +
                                        "VL_IBS_ESTADUAL, " +
                                        "VL_IBS_MUNICIPAL, " +
                                        "VL_IMPOSTO_SELETIVO, " +
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, " &
                                        "CD_CST_IBS_CBS, " &
                                        "                                                 CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" &
                                        ")" +
                                        "SELECT                             " + Codigo_Pesquisado.ToString + ", CD_ITEM, " +
                                        "CD_MATERIAL, " & Codigo_Usuario.ToString & ", " & Codigo_Usuario.ToString & ", " & "GETDATE(),   GETDATE(),      " &
                                        codigoNatureza.ToString() + ", " + descricaoNaturezaMercadoria + ", DS_MATERIAL, " +
                                        "DS_UNIDADE, " +
                                        "NR_QUANTIDADE, " +
                                        "VL_UNITARIO, " +
                                        "VL_TOTAL, " +
                                        "NR_PESO, " +
                                        "DS_MOTIVO_VL_UNITARIO, " +
                                        "CD_LOTE, " +
                                        "CD_ALMOXARIFADO, " +
                                        "PR_COMISSAO, " +
                                        "PR_DESCONTO, " +
                                        "VL_DESCONTO, " +
                                        "CD_VENDEDOR, " +
                                        "CD_VENDEDOR_INDICADOR, " +
                                        "DT_ENTREGA, " +
                                        "CD_TIPO_EMBALAGEM, " +
                                        "AL_ICMS, " +
                                        "PR_REDUCAO, " +
                                        "AL_IPI, " +
                                        "DS_OBS, " +
                                        "Al_ICMS_SUBST, " +
                                        "AL_MARGEM_SUBST, " +
                                        "AL_PIS, " +
                                        "AL_COFINS, " +
                                        "VL_BASE_ICMS, " +
                                        "VL_BASE_ICMS_SUBST, " +
                                        "VL_ICMS, " +
                                        "VL_ICMS_SUBST, " +
                                        "VL_BASE_IPI, " +
                                        "Vl_IPI, " +
                                        "Vl_PIS, " +
                                        "Vl_COFINS, " +
                                        "VL_COMISSAO, " +
                                        "VL_DESCONTO_ITEM, " +
                                        "VL_FRETE, " +
                                        "VL_SEGURO, " +
                                        "VL_OUTRAS, " +
                                        "VL_DESCONTO_RATEADO, " +
                                        "VL_PRE_EMPREGO, " +
                                        "VL_ROYLATIE, " +
                                        "VL_UNITARIO_MOEDA, " +
                                        "VL_TOTAL_MOEDA, " +
                                        "NR_PESO_LIQUIDO, " +
                                        "CD_ENTIDADE_VENDA_ORDEM, " +
                                        "DS_ESPECIE_VOLUME, " +
                                        "DS_MARCA_VOLUME, " +
                                        "NR_QUANTIDADE_VOLUME, " +
                                        "NR_PESO_LIQUIDO_VOLUME, " +
                                        "NR_PESO_BRUTO_VOLUME, " +
                                        "NR_VOLUME, " +
                                        "DS_UNIDADE_VOLUME, " +
                                        "CD_ID_VOLUME, " +
                                        "X_PROMOCAO, " +
                                        "CD_TABELA_PRECO, " +
                                        "VL_DESCONTO_AUTOMATICO, " +
                                        "PR_DESCONTO_AUTOMATICO, " +
                                        "NR_QUANTIDADE_FATURADA, " +
                                        "VL_UNITARIO_VENDA, " +
                                        "AL_ICMS_ANTIGA, " +
                                        "VL_BASE_II, " +
                                        "VL_II, " +
                                        "PR_REDUCAO_ST, " +
                                        "CD_CLASSIFICACAO_ENTIDADE, " +
                                        "VL_M2, " +
                                        "VL_BASE_PIS, " +
                                        "VL_BASE_COFINS, " +
                                        "NR_ALTURA_ITEM, " +
                                        "NR_LARGURA_ITEM, " +
                                        "VL_FRETE_FOB, " +
                                        "VL_M2_CALCULADO, " +
                                        "VL_UNITARIO_FRETE, " +
                                        "DS_COMANDO, " +
                                        "DS_MODELO, " +
                                        "VL_MARGEM_CALCULADA, " +
                                        "PR_MARGEM_CALCULADA, " +
                                        "PR_LUCRO_CALCULADO, " +
                                        "VL_UNITARIO_LIQUIDO, " +
                                        "VL_TOTAL_LIQUIDO, " +
                                        "VL_RECEITA_PIS_COFINS, " +
                                        "CD_UNIDADE_INDICE, " +
                                        "CD_NOME_PROMOCAO, " +
                                        "DT_INICIO_PROMOCAO, " +
                                        "DT_FIM_PROMOCAO, " +
                                        "DS_DESCONTO_CASCATA, " +
                                        "CD_USUARIO_AUTORIZOU_DESCONTO, " +
                                        "VL_UNITARIO_ST, " +
                                        "VL_FCP_ST, " +
                                        "VL_FCP_ICMS, " +
                                        "AL_FCP, " +
                                        "AL_FCP_ST, " +
                                        "NR_ALTURA, " +
                                        "NR_COMPRIMENTO, " +
                                        "NR_ESPESSURA, " +
                                        "NR_LARGURA, " +
                                        "NR_QUANTIDADE_METRAGEM, " +
                                        "NR_INDICE_PESO, " +
                                        "NR_CORTE, " +
                                        "NR_DENSIDADE, " +
                                        "AL_CBS, " +
                                        "AL_IBS_ESTADUAL, " +
                                        "AL_IBS_MUNICIPAL, " +
                                        "AL_IMPOSTO_SELETIVO, " +
                                        "AL_REDUCAO_IBS_ESTADUAL, " +
                                        "AL_REDUCAO_IBS_MUNICIPAL, " +
                                        "AL_REDUCAO_CBS, " +
                                        "VL_BASE_CBS, " +
                                        "VL_BASE_IBS_ESTADUAL, " +
                                        "VL_BASE_IBS_MUNICIPAL, " +
                                        "VL_BASE_IMPOSTO_SELETIVO, " +
                                        "VL_CBS, " +
                                        "VL_IBS_ESTADUAL, " +
                                        "VL_IBS_MUNICIPAL, " +
                                        "VL_IMPOSTO_SELETIVO, " +
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, " &
                                        FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs) & ", " & FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria) &
                                        " FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " + lbl_Cod.Text + ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Without this MoveNext, the While would never reach EOF and would insert
                        ' the same item again and again.
                        .MoveNext()

                    End While

                End If

            End With

            ' Services are copied after items and before payments. Their rows need only the new
            ' order code, not any per-row lookup.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
            Application.DoEvents()

            With Rs

                ' Closes the item recordset so Rs can be reopened on the services query.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' As with items, this recordset only drives the loop; each INSERT ... SELECT
                ' re-reads its own row.
                StrSql = "SELECT * FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " + lbl_Cod.Text
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, StrSql)
                StrSql = String.Empty

                ' An order without services skips straight to the payment copy.
                If .RecordCount > 0 Then

                    ' Each service row is inserted individually, keyed by its CD_ITEM, even though
                    ' no value is recomputed per row.
                    While Not .EOF

                        ' Copies one service line by position under the new order. CD_ITEM is
                        ' kept, the two user columns get Codigo_Usuario, and DT_CADASTRO and
                        ' DT_ATUALIZACAO get GETDATE(). Every other column, including the tax
                        ' fields, is copied as stored on the source.
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS " +
                                        "(CD_PEDIDO, " +
                                        "            CD_ITEM, " +
                                        "CD_CME, " +
                                        "CD_SERVICO, " +
                                        "CD_VENDEDOR, " +
                                        "CD_VENDEDOR_INDICADOR, " +
                                        "     CD_USUARIO, " +
                                        "           CD_USUARIOAT, " +
                                        "      DS_CME, " +
                                        "DS_SERVICO, " +
                                        "DS_UNIDADE, " +
                                        "DS_NATUREZA, " +
                                        "DS_CFOP, " +
                                        "NR_QUANTIDADE, " +
                                        "VL_UNITARIO, " +
                                        "VL_TOTAL, " +
                                        "PR_DESCONTO, " +
                                        "VL_DESCONTO, " +
                                        "VL_BASE_ISS, " +
                                        "AL_ISS, " +
                                        "AL_PIS, " +
                                        "AL_COFINS, " +
                                        "VL_ISS, " +
                                        "VL_PIS, " +
                                        "VL_COFINS, " +
                                        "VL_COMISSAO, " +
                                        "PR_COMISSAO, " +
                                        "VL_INSS, " +
                                        "VL_ISS_RETIDO, " +
                                        "VL_IRRF, " +
                                        "DT_CADASTRO, " +
                                        "DT_ATUALIZACAO, " +
                                        "DS_INFO_ADICIONAL_NFE, " +
                                        "AL_IRRF, " +
                                        "AL_INSS, " +
                                        "AL_CSLL, " +
                                        "VL_CSLL, " +
                                        "VL_INSS_RETIDO, " +
                                        "VL_CSLL_RETIDO, " +
                                        "VL_PIS_RETIDO, " +
                                        "VL_COFINS_RETIDO, " +
                                        "VL_IRRF_RETIDO, " +
                                        "VL_BASE_PIS, " +
                                        "VL_BASE_COFINS, " +
                                        "VL_BASE_IRRF, " +
                                        "VL_BASE_CSLL, " +
                                        "VL_BASE_INSS, " +
                                        "VL_BASE_IMPOSTO_SELETIVO, " +
                                        "VL_IMPOSTO_SELETIVO, " +
                                        "VL_BASE_CBS, " +
                                        "VL_CBS, " +
                                        "VL_IBS_ESTADUAL, " +
                                        "VL_IBS_MUNICIPAL, " +
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, " +
                                        "VL_DESCONTO_RATEADO )" +
                                        "SELECT                            " + Codigo_Pesquisado.ToString + ", CD_ITEM, " +
                                        "CD_CME, " +
                                        "CD_SERVICO, " +
                                        "CD_VENDEDOR, " +
                                        "CD_VENDEDOR_INDICADOR, " & Codigo_Usuario.ToString & ", " & Codigo_Usuario.ToString & ", " +
                                        "DS_CME, " +
                                        "DS_SERVICO, " +
                                        "DS_UNIDADE, " +
                                        "DS_NATUREZA, " +
                                        "DS_CFOP, " +
                                        "NR_QUANTIDADE, " +
                                        "VL_UNITARIO, " +
                                        "VL_TOTAL, " +
                                        "PR_DESCONTO, " +
                                        "VL_DESCONTO, " +
                                        "VL_BASE_ISS, " +
                                        "AL_ISS, " +
                                        "AL_PIS, " +
                                        "AL_COFINS, " +
                                        "VL_ISS, " +
                                        "VL_PIS, " +
                                        "VL_COFINS, " +
                                        "VL_COMISSAO, " +
                                        "PR_COMISSAO, " +
                                        "VL_INSS, " +
                                        "VL_ISS_RETIDO, " +
                                        "VL_IRRF, " +
                                        "GETDATE(),   GETDATE(),      DS_INFO_ADICIONAL_NFE, " +
                                        "AL_IRRF, " +
                                        "AL_INSS, " +
                                        "AL_CSLL, " +
                                        "VL_CSLL, " +
                                        "VL_INSS_RETIDO, " +
                                        "VL_CSLL_RETIDO, " +
                                        "VL_PIS_RETIDO, " +
                                        "VL_COFINS_RETIDO, " +
                                        "VL_IRRF_RETIDO, " +
                                        "VL_BASE_PIS, " +
                                        "VL_BASE_COFINS, " +
                                        "VL_BASE_IRRF, " +
                                        "VL_BASE_CSLL, " +
                                        "VL_BASE_INSS, " +
                                        "VL_BASE_IMPOSTO_SELETIVO, " +
                                        "VL_IMPOSTO_SELETIVO, " +
                                        "VL_BASE_CBS, " +
                                        "VL_CBS, " +
                                        "VL_IBS_ESTADUAL, " +
                                        "VL_IBS_MUNICIPAL, " +
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, " +
                                        "VL_DESCONTO_RATEADO FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " + lbl_Cod.Text + ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Advances to the next service row. Leaving this out would loop forever on
                        ' the same row.
                        .MoveNext()

                    End While

                End If

            End With

            ' Builds the payment service for an order-origin, receivable payment, identified by
            ' the number in txt_Codigo. Note that this is txt_Codigo, not the lbl_Cod used by the
            ' SQL above.
            Dim pagamentoLancamentoServico As New Negocios.Faturamento.PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.Pedido, Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))
            ' Copies the payments onto the new order code in Codigo_Pesquisado.
            pagamentoLancamentoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Pedido, Codigo_Pesquisado, False)

            ' Commissions are copied with one set-based statement because no value needs to be
            ' recomputed per row.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Comissões."
            Application.DoEvents()

            ' Copies every commission row of the source order, replacing only CD_PEDIDO. Unlike
            ' items and services, CD_USUARIO, CD_USUARIOAT and both dates keep the source values.
            ' CD_ITEM_PEDIDO is kept too, which still matches the copied items because their
            ' CD_ITEM values were preserved.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " +
                            "(CD_PEDIDO, " +
                            "            CD_ITEM_PEDIDO, " +
                            "CD_ITEM, " +
                            "CD_VENDEDOR, " +
                            "CD_USUARIO, " +
                            "CD_USUARIOAT, " +
                            "DT_CADASTRO, " +
                            "DT_ATUALIZACAO, " +
                            "PR_COMISSAO)" +
                            "SELECT                                   " + Codigo_Pesquisado.ToString + ", CD_ITEM_PEDIDO, " +
                            "CD_ITEM, " +
                            "CD_VENDEDOR, " +
                            "CD_USUARIO, " +
                            "CD_USUARIOAT, " +
                            "DT_CADASTRO, " +
                            "DT_ATUALIZACAO, " +
                            "PR_COMISSAO FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " + lbl_Cod.Text + ")")

            ' Copies the technical information rows that follow.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Informações Máquinas."
            Application.DoEvents()

            ' Copies all technical-info rows of the source order in one statement, changing only
            ' CD_PEDIDO. CD_ITEM, the user columns and the dates are taken from the source
            ' unchanged.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS " +
                            "(CD_PEDIDO, " +
                            "            CD_ITEM, " +
                            "CD_USUARIO, " +
                            "CD_USUARIOAT, " +
                            "DS_CARACTERISTICA, " +
                            "DS_SENSORES, " +
                            "DS_REGULAGEM, " +
                            "DS_ACIONAMENTO, " +
                            "DS_PRODUCAO, " +
                            "DS_VANTAGEM, " +
                            "DS_FUNCIONAMENTO, " +
                            "DS_GARANTIA, " +
                            "DS_OBSERVACAO, " +
                            "DS_STARTUP, " +
                            "DS_EXCLUSAO, " +
                            "DS_PERCENTUAL_TOTAL_PAGAMENTO, " +
                            "DT_CADASTRO, " +
                            "DT_ATUALIZACAO, " +
                            "OBS_FINAME)" +
                            "SELECT                                              " + Codigo_Pesquisado.ToString + ", CD_ITEM, " +
                            "CD_USUARIO, " +
                            "CD_USUARIOAT, " +
                            "DS_CARACTERISTICA, " +
                            "DS_SENSORES, " +
                            "DS_REGULAGEM, " +
                            "DS_ACIONAMENTO, " +
                            "DS_PRODUCAO, " +
                            "DS_VANTAGEM, " +
                            "DS_FUNCIONAMENTO, " +
                            "DS_GARANTIA, " +
                            "DS_OBSERVACAO, " +
                            "DS_STARTUP, " +
                            "DS_EXCLUSAO, " +
                            "DS_PERCENTUAL_TOTAL_PAGAMENTO, " +
                            "DT_CADASTRO, " +
                            "DT_ATUALIZACAO, " +
                            "OBS_FINAME FROM DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = " + lbl_Cod.Text + ")")

            ' Service tax bases are generated for the new order, using the order type of
            ' lancamento. This runs only after all child rows, services included, have been
            ' inserted.
            Dim lancamentoImpostoServico As New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.Pedido)
            ' Runs against Codigo_Pesquisado, so only the copy is affected, never the source
            ' order.
            lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(Codigo_Pesquisado)

            ' The totals step runs last among the database operations, after every child table and
            ' the tax bases exist for the new order.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            ' Calls the stored procedure with the new order code appended as its only argument.
            CnBanco.Execute("SP_TOTAL_PEDIDOS " + Codigo_Pesquisado.ToString)

            ' Rs is still open from the services query, so it is closed here before the reference
            ' is dropped.
            Rs.Close()

            Rs = Nothing

            ' Shown only after every step has completed; an exception skips straight to the Catch.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar runs with Codigo_Pesquisado still holding the copy's code.
            Call Localizar()

            ' Resets the status bar only on success. On the error path it keeps the last
            ' "Aguarde..." message.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Passes the exception text, a newline and the method name to Trata_Erros, along with
            ' the form name.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
