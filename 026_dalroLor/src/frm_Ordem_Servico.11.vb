' Turns the service order shown on the form into a sales order. It first checks the form fields,
' the order's grouping status and any existing linked sales order, and asks the user to confirm.
' It then copies the order's items and services into the user's rows of TMP_IMPORTAR_LANCAMENTOS,
' and a cursor over those rows drives every later insert. Inside a database transaction it writes
' the order header, then one product or service line per temporary row with stock nature and tax
' rates resolved per row, plus the products' serial numbers and status updates for the source
' order. When the user asks for it, services go to a second order built by Gera_Pedidos_Servicos.
' After commit it copies payments, runs the allocation and totals procedures, reloads the form and
' opens the configured order screen, passing state through form-level values such as
' Codigo_Pesquisado, Cod_Status_Pedido and the Aliquota_ fields.
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Classes.Faturamento

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every SQL statement below is built by joining lbl_Cod.Text, Codigo_Usuario and the other
    ''' codes straight into the text, so these values must be numeric before they reach the
    ''' statements.
    ''' </summary>
    Private Sub Gera_Pedido()

        Try
            ' Without a numeric order code there is no stored service order to convert, and the
            ' WHERE clauses built from lbl_Cod.Text would not be valid SQL.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' When btn_Editar is disabled, Gravar(0) is called and the record is reloaded by
            ' Localizar from Codigo_Pesquisado, so the rows read from the database below reflect
            ' the screen.
            If btn_Editar.Enabled = False Then
                Gravar(0)
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            ' These two lines only flag the fields on the shared ErrorProvider and do not exit.
            ' The stop happens at the Verifica_ErrorProvider check, which also reports flags left
            ' on any other field.
            If Not IsNumeric(txt_Vendedor.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Pedido o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Cliente.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Pedido o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The permission flag is checked only when a situation code is filled in. An empty
            ' situation skips this check.
            If IsNumeric(txt_Status_Situacao.Text) AndAlso sitPermiteGerarPedido = False Then
                MsgBox("Situação Atual da Ordem não Permite Gerar Pedido!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The validation exits below pair this with Loading_Fim(False), so the loading
            ' indicator does not stay on screen after a refusal.
            Call Procedures.Loading_Inicia(False)

            'VERIFICA SE A ORDEM ESTÁ AGRUPADA EM OUTRO LANÇAMENTO
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            Application.DoEvents()

            ' A non-numeric status builds "CD_STATUS = NULL", which matches no row under standard
            ' SQL null comparison.
            Dim Status_Agrupamento As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & If(IsNumeric(ed_Status.Text), CLng(ed_Status.Text).ToString(), "NULL"), "", "")

            ' The Trim test keeps CBool from being applied to an empty result, which would throw
            ' an InvalidCastException.
            If Trim(Status_Agrupamento) <> "" AndAlso CBool(Status_Agrupamento) Then
                MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Pedido!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            Dim Cod_Pedido_Gerado As String
            Dim Cod_Importacao As String

            ' These are Strings set from 0, so each starts as "0" and the later CDbl calls still
            ' work. They are not reset inside the row loop, so a product whose tax grade has no
            ' row keeps the substitution rate and margin of the previous product.
            Dim AL_ICMS As String = 0
            Dim AL_ICMS_SUBST As String = 0
            Dim NR_MARGEM_SUBST As String = 0
            Dim PR_REDUCAO As String = 0

            Dim tabelaGradeTributaria As DataSet

            ' The client's state is compared with the company state from the status bar. Equal
            ' states pick the DUF stock-nature columns and different states pick the FUF columns.
            Dim DS_CFOP_ESTADO As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
            Dim Empresa_UF As String = frm_Principal.st_UF.Text

            Dim CD_CME As String = ""
            Dim DS_CME As String = ""

            Dim Finalizar As Boolean
            Dim Servicos_Somente As Boolean
            Dim Produtos_Servicos As Boolean

            Dim Tela_Pedido As String

            Dim Mensagem_Gerada As String

            'VERIFICA SE ORDEM JÁ POSSUI VINCULO COM NOTA
            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."
            Application.DoEvents()

            ' A numeric CD_PEDIDO means some sales order already references this service order, so
            ' a second one is refused.
            Dim notaVinculada As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                     Me.Name,
                                                                     "CD_PEDIDO",
                                                                     "TBL_PEDIDOS",
                                                                     "CD_ORDEM_SERVICO = " & lbl_Cod.Text,
                                                                     "",
                                                                     "")

            If IsNumeric(notaVinculada) Then
                MsgBox("Ordem de Serviço já Vinculado ao Pedido de Venda Nr: " & notaVinculada, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
            If MsgBox("Confirma Gerar Pedido da Ordem de Serviço Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            'LIMPA TABELA TEMPORÁRIA
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The temporary table is shared and keyed by CD_USUARIO. This user's rows are cleared
            ' first so that only this run's rows are seen by the count check and the cursor below.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            'VERIFICA SE EXISTEM ITENS NA TELA ORDEM
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens."
            Application.DoEvents()
            ' Items are copied with CD_LANCAMENTO set to the order code and CD_IMPORTACAO set to
            ' CD_ORDEM. The source order number travels in CD_IMPORTACAO and drives the status
            ' update later on.
            If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                Application.DoEvents()

                ' Finalizar marks that the order has product items.
                Finalizar = True
                CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, AL_IPI, PR_COMISSAO, CD_IMPORTACAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_MOEDA, VL_COTACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_ALMOXARIFADO, CD_LOTE, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE)" &
                                "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, AL_IPI, PR_COMISSAO, CD_ORDEM,      DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_MOEDA, VL_COTACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_ALMOXARIFADO, CD_LOTE, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE " &
                                "FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                "WHERE CD_ORDEM = " & lbl_Cod.Text)
            End If

            'VERIFICA SE EXISTEM SERVIÇOS NA TELA ORDEM
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviços."
            Application.DoEvents()
            If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                Application.DoEvents()

                ' Services_Somente marks that the order has services and is set even when products
                ' also exist. Services go into the same columns as products: CD_SERVICO into
                ' CD_MATERIAL, DS_SERVICO into DS_MATERIAL, a fixed 'UN' unit and X_SERVICO = 1,
                ' so the loop tells them apart only by X_SERVICO.
                Servicos_Somente = True

                CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS, CD_MOEDA, VL_COTACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA)" &
                                "SELECT                                " & lbl_Cod.Text & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, DS_SERVICO,  'UN',        1,         DS_OBS, CD_MOEDA, VL_COTACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA " &
                                "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " &
                                "WHERE CD_ORDEM = " & lbl_Cod.Text)
            End If

            'VERIFICA SE EXISTEM PRODUTOS OU SERVIÇOS NA TMP (ORDEM)
            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()
            ' This counts every temporary row of the user, so it is zero only when neither items
            ' nor services were copied.
            If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine & "Pedido não pode ser Gerado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' The split question is asked only when both products and services exist. A Yes sets
            ' Produtos_Servicos, which keeps services out of this order's loop and sends them to
            ' Gera_Pedidos_Servicos after the loop.
            If Finalizar And Servicos_Somente Then
                If MsgBox("Deseja Gerar Lançamentos Separados para Produtos / Serviços?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Produtos_Servicos = True
                End If
            End If

            ' Runs after both copies into the temporary table and before the cursor reads their
            ' CD_ITEM values.
            Call Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()
            ' A blank or invalid delivery date is replaced with the server date, so the CDate in
            ' the header insert does not throw.
            If Not IsDate(txt_DtEntrega.Text) Then
                txt_DtEntrega.Text = Funcoes.Busca_DataHora_Servidor(1)
            End If


            'REGRA DO FLUXOGRAMA DE FATURAMENTO
            frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
            Application.DoEvents()

            ' Cod_Status_Pedido is form-level and is cleared so that a value from an earlier run
            ' is not reused.
            Cod_Status_Pedido = ""

            ' When the company has a billing flowchart, the status of its step CD_ITEM = 1 becomes
            ' the initial order status. Otherwise the status comes from TBL_STATUS_GLOBAL, from
            ' whichever row with CD_STATUS > 0 the lookup returns.
            If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then

                frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                Application.DoEvents()
                Cod_Status_Pedido = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")

            Else
                frm_Principal.st_Status.Text = "Buscando Status."
                Application.DoEvents()
                Cod_Status_Pedido = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")

            End If

            ' If neither lookup gives a number, the order starts with status 1.
            If Not IsNumeric(Cod_Status_Pedido) Then
                Cod_Status_Pedido = 1
            End If


            'INICIA TRANSAÇÃO 
            If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub

            ' DT_EMISSAO is today's date as yyyymmdd from CONVERT style 112, and DT_ENTREGA is
            ' sent as yyMMdd. CD_FRETE is fixed at 1. Quotes in the observation are doubled.
            ' DS_OBS ends with " - Ordem de Serviço Nr. ", which later either gets the source
            ' order code appended or is replaced by the plate and mileage text. The exchange rate
            ' has its decimal comma turned into a dot for SQL.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS " &
                            "(    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,                   CD_STATUS,                CD_ORDEM_SERVICO,         CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      CD_FRETE,    CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                              DT_ENTREGA,                                          DT_CADASTRO, DT_ATUALIZACAO, CD_TABELA_PRECO,                                                                    DS_OBS                                       , CD_MOEDA                                                                 , VL_COTACAO)" &
                            "VALUES                      (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & CLng(txt_Cliente.Text) & ",  " & Cod_Status_Pedido & ", " & lbl_Cod.Text & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_FrPagto.Text) & ", 1,       " & CLng(txt_Vendedor.Text) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), '" & Format(CDate(txt_DtEntrega.Text), "yyMMdd") & "', GETDATE(),   GETDATE(),  " & If(IsNumeric(txt_Tabela_Preco.Text), CLng(txt_Tabela_Preco.Text).ToString(), "NULL") & ", '" & Replace(txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ', " & If(IsNumeric(txt_Moeda.Text), CLng(txt_Moeda.Text).ToString(), "NULL") & ", " & If(Not IsNumeric(MoedaCliente.Vl_Ultima_Cotacao), DBNull.Value, Replace(MoedaCliente.Vl_Ultima_Cotacao, ",", ".")) & ")")

            ' The new order code is read back from the identity of TBL_PEDIDOS. If it is not
            ' numeric, the line loop is skipped entirely, yet the flow still continues to commit.
            Cod_Pedido_Gerado = Funcoes.Busca_Identity("TBL_PEDIDOS")

            Cod_Importacao = ""

            If IsNumeric(Cod_Pedido_Gerado) Then

                ' rs walks the temporary rows, while rs3 is reused for each material lookup and
                ' closed before each reopen.
                Dim rs As New ADODB.Recordset
                Dim SQL As String
                Dim rs3 As New ADODB.Recordset

                rs3.ActiveConnection = CnBanco
                rs3.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'BUSCA ITENS TEMPORÁRIA DE IMPORTAÇÃO
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Sorting by CD_IMPORTACAO groups rows from the same source order. This lets
                    ' the change test near the loop's end run its updates once per source order.
                    SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO " &
                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                        "ORDER BY CD_IMPORTACAO"
                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        ' Product lines and service lines are numbered independently, each
                        ' starting at 1.
                        Dim itemProduto As Integer = 1
                        Dim itemServico As Integer = 1

                        .MoveFirst()

                        While Not .EOF

                            ' For a product, the stock nature stored on the temporary row is tried
                            ' first. Only when it is not numeric does the code read the material's
                            ' DUF or FUF columns. For example, a client and a company in the same
                            ' state take CD_CME_DUF.
                            If rs("X_SERVICO").Value = False Then
                                'BUSCA NATUREZA DO ESTOQUE - ORIGEM (TABELA MATERIAL)
                                CD_CME = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rs("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                DS_CME = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rs("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                                If Not IsNumeric(CD_CME) Then
                                    With rs3
                                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                        SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rs("CD_MATERIAL").Value & ")"
                                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs3, SQL)
                                        SQL = String.Empty

                                        If DS_CFOP_ESTADO = Empresa_UF Then
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then CD_CME = .Fields("CD_CME_DUF").Value Else CD_CME = ""
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then DS_CME = .Fields("DS_CME_DUF").Value Else DS_CME = ""
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then CD_CME = .Fields("CD_CME_FUF").Value Else CD_CME = ""
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then DS_CME = .Fields("DS_CME_FUF").Value Else DS_CME = ""
                                        End If
                                        .Close()
                                    End With
                                End If

                                ' Still no numeric nature, so the transaction is rolled back and
                                ' the method exits. Here .Fields refers to rs again, because the
                                ' inner With rs3 block has ended.
                                If Not IsNumeric(CD_CME) Then
                                    Call Procedures.Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Produto: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    rs = Nothing
                                    Call Procedures.Loading_Fim(False)
                                    Exit Sub
                                End If
                            End If

                            ' Services in this order take their nature only from SEL_MATERIAIS,
                            ' looked up by the service code held in CD_MATERIAL, without checking
                            ' the temporary row first.
                            If (Not Produtos_Servicos) AndAlso rs("X_SERVICO").Value = True Then
                                With rs3
                                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rs("CD_MATERIAL").Value & ")"
                                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs3, SQL)
                                    SQL = String.Empty

                                    If DS_CFOP_ESTADO = Empresa_UF Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then CD_CME = .Fields("CD_CME_DUF").Value Else CD_CME = ""
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then DS_CME = .Fields("DS_CME_DUF").Value Else DS_CME = ""
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then CD_CME = .Fields("CD_CME_FUF").Value Else CD_CME = ""
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then DS_CME = .Fields("DS_CME_FUF").Value Else DS_CME = ""
                                    End If

                                    .Close()
                                End With

                                If Not IsNumeric(CD_CME) Then
                                    Call Procedures.Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    rs = Nothing
                                    Call Procedures.Loading_Fim(False)
                                    Exit Sub
                                End If
                            End If

                            ' With a numeric CD_IMPORTACAO, ICMS comes from the temporary row. In
                            ' both branches INSS, IRRF and CSLL are reset to "0,00", written with
                            ' a decimal comma because CDbl later converts them under the current
                            ' locale.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                'BUSCA ALIQUOTA DO ICMS PELO CODIGO DE IMPORTACAO - ORIGEM (TABELA DESTINO)
                                AL_ICMS = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            Else
                                AL_ICMS = "0,00"
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If

                            ' PIS and COFINS are reset for each row, so a product without positive
                            ' grade rates is written with 0.
                            Al_COFINS = 0
                            Al_PIS = 0
                            If rs("X_SERVICO").Value = False Then

                                Call Busca_Natureza(.Fields("CD_MATERIAL").Value, CD_CME, DS_CME)

                                ' Only the first row of the first table of the tax grade is used.
                                ' The grade can replace the stock nature, but only when its
                                ' CD_CME_SAIDA is numeric. A reduction above zero wins; otherwise
                                ' Validar_Reducao receives the current PR_REDUCAO. PIS and COFINS
                                ' are taken only when positive.
                                tabelaGradeTributaria = Funcoes.Get_Grade_Tributaria(Me, "", txt_Cliente.Text, rs("CD_MATERIAL").Value, DS_CFOP_ESTADO, False, 0, 0)

                                If tabelaGradeTributaria.Tables.Count > 0 Then
                                    If tabelaGradeTributaria.Tables(0).Rows.Count > 0 Then

                                        If IsNumeric(tabelaGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()) Then

                                            CD_CME = tabelaGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()
                                            DS_CME = tabelaGradeTributaria.Tables(0).Rows(0)("DS_CME_SAIDA").ToString()

                                        End If

                                        If CDbl(tabelaGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()) > 0 Then
                                            PR_REDUCAO = tabelaGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()
                                        Else
                                            PR_REDUCAO = Funcoes.Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, PR_REDUCAO)
                                        End If

                                        NR_MARGEM_SUBST = tabelaGradeTributaria.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                                        AL_ICMS = tabelaGradeTributaria.Tables(0).Rows(0)("AL_ICMS").ToString()
                                        AL_ICMS_SUBST = tabelaGradeTributaria.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString()

                                        If CDbl(tabelaGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString()) > 0 Then
                                            Al_PIS = tabelaGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString()
                                        End If
                                        If CDbl(tabelaGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString()) > 0 Then
                                            Al_COFINS = tabelaGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString()
                                        End If
                                    Else
                                        ' With no grade row, ICMS comes from Get_Aliquota_ICMS and
                                        ' the reduction from Validar_Reducao, each given the
                                        ' current value as a starting point.
                                        AL_ICMS = Get_Aliquota_ICMS(.Fields("CD_MATERIAL").Value, AL_ICMS)
                                        PR_REDUCAO = Funcoes.Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, PR_REDUCAO)
                                    End If
                                Else
                                    AL_ICMS = Get_Aliquota_ICMS(.Fields("CD_MATERIAL").Value, AL_ICMS)
                                    PR_REDUCAO = Funcoes.Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, PR_REDUCAO)
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                ' The null-conditional access passes Nothing to FormatarTexto when
                                ' no classification is found for the nature.
                                Dim classificacaoTributaria As ClassificacaoTributaria = ObterClassificacaoTributaria(CD_CME)

                                ' The line is copied from the user's temporary row with the same
                                ' CD_ITEM and numbered itemProduto. Each rate goes through CDbl
                                ' and then has its comma replaced by a dot, so "18,5" reaches SQL
                                ' as 18.5.
                                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS " &
                                                "(CD_PEDIDO,              CD_ITEM,         CD_VENDEDOR,               CD_MATERIAL,    CD_USUARIO,             CD_USUARIOAT,           CD_CME,                    DS_CME,                       CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE,     AL_ICMS,                                   AL_PIS,                                     AL_COFINS,                                   Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                                    PR_REDUCAO,                       AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DT_ATUALIZACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, CD_CST_IBS_CBS,                                                  CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                                "SELECT                             " & Cod_Pedido_Gerado & ", " & itemProduto & ", " & CLng(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CD_CME & ", '" & Replace(DS_CME, "'", "''") & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, " & Replace(CDbl(AL_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(AL_ICMS_SUBST), ",", ".") & ", " & Replace(CDbl(NR_MARGEM_SUBST), ",", ".") & ", " & Replace(CDbl(PR_REDUCAO), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, GETDATE(),      VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, " & FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs, Nothing) & ", " & FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria, Nothing) & " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rs("CD_ITEM").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & itemProduto & "."
                                Application.DoEvents()

                                ' Serial numbers are matched with CD_ITEM_ORDEM = itemProduto, the
                                ' new line number. They land on the right line only when product
                                ' line numbers follow the order's item numbering.
                                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE " &
                                                "(CD_PEDIDO,          CD_ITEM,     CD_ITEM_PEDIDO,  CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_PEDIDO)" &
                                                "SELECT                                       " & Cod_Pedido_Gerado & ", CD_ITEM, " & itemProduto & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM " &
                                                "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE " &
                                                "WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & itemProduto)

                                itemProduto += 1

                            ElseIf Not Produtos_Servicos Then

                                ' The IRRF, INSS and CSLL values written below are whatever these
                                ' fields hold after this call, starting from the 0,00 reset above.
                                Call Get_Aliquota_Impostos(CD_CME, rs("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()
                                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS " &
                                                "(CD_PEDIDO,              CD_ITEM,                 CD_VENDEDOR,              CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA)" &
                                                "SELECT                            " & Cod_Pedido_Gerado & ", " & itemServico & ", " & CLng(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CD_CME & ", '" & Replace(DS_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE()     , VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rs("CD_ITEM").Value & "")
                                ' Only service rows advance the service counter; product rows use
                                ' itemProduto instead.
                                itemServico = itemServico + 1
                            End If

                            'MONTA VOLUMES
                            CnBanco.Execute("SP_CALCULA_VOLUMES_PEDIDOS " & Cod_Pedido_Gerado & "," & Codigo_Empresa)

                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                ' Because the rows are sorted by CD_IMPORTACAO, this block runs
                                ' once per distinct source order. It sets that order to status 2,
                                ' rewrites its MD5, adds the form discount to the header and,
                                ' unless plate/mileage mode is on, appends the source code to
                                ' DS_OBS.
                                If Cod_Importacao <> .Fields("CD_IMPORTACAO").Value.ToString() Then

                                    'ATUALIZA STATUS DA ORDEM
                                    Cod_Importacao = .Fields("CD_IMPORTACAO").Value

                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Cod_Importacao)
                                    Call Procedures.GravarMD5($"CD_ORDEM = {Cod_Importacao}", "TBL_ORDEM_SERVICO", "")

                                    'ATUALIZA VALOR DESCONTO
                                    If CDbl(txt_VlDesconto.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_PEDIDO = " & Cod_Pedido_Gerado)
                                    End If

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    Dim strSQL As String = ""

                                    If Not utilizaPlacaKmObsOS Then
                                        strSQL = $"UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' {Cod_Importacao}' WHERE CD_PEDIDO = {Cod_Pedido_Gerado}"
                                        CnBanco.Execute(strSQL)
                                    End If

                                End If
                            End If
                            Application.DoEvents()

                            .MoveNext()

                        End While

                    End If

                    ' In plate/mileage mode, an empty DS_OBS becomes the plate text. A DS_OBS
                    ' equal to the bare suffix, as when txt_OBS was blank, has the suffix replaced
                    ' by the text. Any other DS_OBS gets the text on a new line.
                    Dim observacao = String.Empty

                    If utilizaPlacaKmObsOS Then

                        observacao = Replace(Funcoes.BuscarPlacaKmOrdemServico(lbl_Cod.Text), "'", "''")

                        CnBanco.Execute($"UPDATE TBL_PEDIDOS SET DS_OBS = IIF(DS_OBS IS NULL OR DS_OBS = '', '{observacao}', IIF((DS_OBS LIKE ' - Ordem de Serviço Nr. '), REPLACE(DS_OBS, ' - Ordem de Serviço Nr. ', '') +'{observacao}', DS_OBS + CHAR(13)+CHAR(10) + '{observacao}') ) WHERE CD_PEDIDO = {Cod_Pedido_Gerado}")
                    End If

                    ' The cursor is closed only on this path. The error exits inside the loop
                    ' close it themselves before leaving.
                    .Close()
                    rs = Nothing
                    rs3 = Nothing
                End With

            End If

            Mensagem_Gerada = "PEDIDO DE VENDA GERADO COM SUCESSO!"

            ' In split mode the services order is built inside the same transaction, so a failure
            ' rolls back both orders. Here Codigo_Pesquisado is read as the second order's code.
            If Produtos_Servicos Then

                If Not (Gera_Pedidos_Servicos()) Then
                    Call Procedures.Transacao_Cancelar(Me)
                    Call Procedures.Loading_Fim(False)
                    Exit Sub

                Else
                    If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Pedido Nr.: " & Cod_Pedido_Gerado & "."
                Application.DoEvents()
                ' This check runs after commit. A product order left without lines has its header
                ' deleted outside the transaction, and from then on the services order becomes
                ' Cod_Pedido_Gerado.
                If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & Cod_Pedido_Gerado) <= 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Pedido Nr.: " & Cod_Pedido_Gerado & "."
                    Application.DoEvents()

                    CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = " & Cod_Pedido_Gerado)

                    If Codigo_Pesquisado > 0 Then
                        Mensagem_Gerada = Mensagem_Gerada & vbNewLine & "Código de Lançamento Número: " & Codigo_Pesquisado
                        Cod_Pedido_Gerado = Codigo_Pesquisado
                    End If

                Else

                    If Codigo_Pesquisado > 0 Then
                        Mensagem_Gerada = Mensagem_Gerada & vbNewLine & "Códigos de Lançamento Números: " & Cod_Pedido_Gerado & " e " & Codigo_Pesquisado
                    Else
                        Mensagem_Gerada = Mensagem_Gerada & vbNewLine & "Código de Lançamento Número: " & Cod_Pedido_Gerado
                    End If

                End If
            Else

                If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub

                Mensagem_Gerada = Mensagem_Gerada & vbNewLine & "Código de Lançamento Número: " & Cod_Pedido_Gerado

            End If

            ' Payments recorded for the service order in txt_Codigo are copied to the new order,
            ' or to both orders when the split produced two.
            Dim pagamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(OrigemPagamento.OrdemServico, TipoPagamento.Receber, txt_Codigo.Text)
            If Produtos_Servicos AndAlso Codigo_Pesquisado > 0 Then
                pagamentoServico.CopiarPagamentos(OrigemPagamento.Pedidos, Cod_Pedido_Gerado, False)
                pagamentoServico.CopiarPagamentos(OrigemPagamento.Pedidos, Codigo_Pesquisado, False)
            Else
                pagamentoServico.CopiarPagamentos(OrigemPagamento.Pedidos, Cod_Pedido_Gerado, False)
            End If

            'ATUALIZA RATEIOS DE CUSTOS
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()
            ' Cost allocation runs before totals for each order.
            CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Cod_Pedido_Gerado)
            CnBanco.Execute("EXEC SP_TOTAL_PEDIDOS " & Cod_Pedido_Gerado)

            If Produtos_Servicos Then
                CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Codigo_Pesquisado)
                CnBanco.Execute("EXEC SP_TOTAL_PEDIDOS " & Codigo_Pesquisado)
            End If


            ' Tax rules and the header totals are recalculated only for Cod_Pedido_Gerado.
            Call Funcoes.Verifica_Regra_Impostos(Me, Cod_Pedido_Gerado, 3)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", Cod_Pedido_Gerado, txt_Cliente.Text)

            Call Procedures.Loading_Fim(False)

            ' Codigo_Pesquisado briefly holds the service order code so that Localizar reloads it.
            ' It is then set to the new order code for the order screen opened below, so this
            ' order of steps matters.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()


            MsgBox(Mensagem_Gerada, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)

            Codigo_Pesquisado = Cod_Pedido_Gerado

            ' These are cleared only after Codigo_Pesquisado has taken the order code.
            Cod_Pedido_Gerado = String.Empty
            Cod_Importacao = String.Empty

            ' The configured screen number 0, 1 or 2 picks the management, counter or quick order
            ' screen, and a non-numeric value falls back to frm_Pedidos. Each instance is disposed
            ' before CentraMDIFilho shows it again, and Frm_Nome is set first.
            If Codigo_Pesquisado > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Pedido Padrão."
                Application.DoEvents()
                Tela_Pedido = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_PEDIDO_PENDENTE_ABRIR", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                Frm_Nome = "CHAMOU_CADASTRO"
                If IsNumeric(Tela_Pedido) Then
                    Select Case Tela_Pedido
                        Case 0 'GERENCIAL
                            If Not frm_Pedidos.IsDisposed Then frm_Pedidos.Dispose()
                            Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                        Case 1 'BALCÃO
                            If Not frm_Pedidos_Balcao.IsDisposed Then frm_Pedidos_Balcao.Dispose()
                            Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Balcao, 0)
                        Case 2 'RAPIDO
                            If Not frm_Pedidos_Rapido.IsDisposed Then frm_Pedidos_Rapido.Dispose()
                            Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Rapido, 0)
                    End Select
                Else
                    frm_Pedidos.Dispose()
                    Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                End If
            End If

            ' The service order's MD5 is rewritten again after its status change and reload.
            Call Procedures.GravarMD5($"CD_ORDEM = {lbl_Cod.Text}",
                                      "TBL_ORDEM_SERVICO",
                                      "")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The rollback attempt is wrapped and its own failure ignored, because the error may
            ' occur before a transaction starts or after it ends.
            Try
                Call Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            ' The reported line number comes from the first stack frame of the exception, built
            ' with file information.
            st = New StackTrace(ex, True)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & "Linha: " & st.GetFrame(0).GetFileLineNumber().ToString(), Me.GetType().Name, Nothing)
        End Try

    End Sub

End Class
