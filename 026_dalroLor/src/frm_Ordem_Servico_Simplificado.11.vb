' Turns the service order shown on this form into a sales order in the database. It validates the
' form and order status, then copies the order's products and services into
' TMP_IMPORTAR_LANCAMENTOS, a staging table keyed by the current user. It then inserts the
' TBL_PEDIDOS header inside a transaction and walks the staged rows, resolving each row's CME code
' and tax rates before writing product, serial number and service rows. When the user asks for
' separate orders, services are left to Gera_Pedidos_Servicos within the same transaction. After
' commit it copies payments, runs the totals procedures, reloads the form and opens the configured
' order screen.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits Form

    Private Sub Gera_Pedido()
        Try
            ' Cod_Pedido holds the new TBL_PEDIDOS identity once the header is inserted. If the
            ' product order is later deleted, it is overwritten with the separate service order's
            ' code, so the later payment, total and tax steps act on that order.
            Dim Cod_Pedido As String = ""
            Dim Cod_CME As String = ""
            Dim Ds_CME As String = ""
            ' Cod_Importacao remembers the last CD_IMPORTACAO handled in the row loop. Because the
            ' rows are read ordered by that column, each distinct source order gets its status and
            ' observation update only once.
            Dim Cod_Importacao As String = ""
            Dim Msg As String = ""
            Dim Ds_SQL As String
            Dim dtsGT As DataSet
            Dim UFDestino As String = ""
            Dim UFEmpresa As String = ""
            Dim Msg_SQL As String
            ' Produtos
            Dim Itens As Boolean = False
            ' Serviços
            Dim Servicos As Boolean = False
            Dim Servico As Boolean = False
            ' Rates are kept as strings and only converted with CDbl when the SQL is built. The
            ' comma-to-dot Replace there turns a culture-formatted number such as "12,5" into the
            ' SQL literal 12.5.
            Dim Al_ICMS As String
            Dim Al_ICMS_SUBST As String
            ' Declared once for the whole loop and never reset per row. Each product row's
            ' Validar_Reducao call receives the value left by the row before it.
            Dim PR_REDUCAO As String = 0

            ' With no numeric code in lbl_Cod there is no saved order to convert, so the routine
            ' leaves without a message and before the loading indicator starts.
            If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub

            ' Caso não esteja no Modo de Edição...
            If Not Me.btn_Editar.Enabled Then
                Call Gravar(0)
                Variaveis.Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Call Localizar()
            End If

            ' The salesperson and client checks only set error-provider marks and do not exit. The
            ' Verifica_ErrorProvider test below gathers these together with any other field errors
            ' and stops the run once for all of them.
            If Not IsNumeric(txt_Vendedor.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Pedido o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Caso Cliente não Esteja informado...
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Pedido o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Caso Erros no Preenchimento dos Campos... 
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' This check only runs when a status is filled in. The lookup result goes through
            ' CBool, so a False value in X_PERMITIR_GERAR_PEDIDO for that status blocks
            ' generation.
            If IsNumeric(Me.txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Orçamento."
                Application.DoEvents()
                If CBool(Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_PEDIDO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & Me.txt_Status_Situacao.Text, "", "")) = False Then
                    MsgBox("Situação do Lançamento não Permite Gerar Pedido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' From here on, every early exit calls Loading_Fim(False) so the loading indicator
            ' started here is closed again.
            Call Procedures.Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            Application.DoEvents()

            ' The agrupamento flag comes back as a string. An empty result is skipped by the Trim
            ' test, and any other value is converted implicitly to Boolean by the If on the next
            ' line.
            Dim Status_Agrupamento As String = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & CLng(Me.ed_Status.Text), "", "")

            If Trim(Status_Agrupamento) <> "" Then
                If Status_Agrupamento Then
                    ' Bloqueia Edição se Ordem de Serviço estiver Agrupada em outro Lançamento...
                    Call MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Pedido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End If

            Dim Margem_SF As String = 0

            ' The client's UF and the company's UF, read from the main form's status bar, are
            ' compared later. The result decides whether the *_DUF or the *_FUF CME columns of
            ' SEL_MATERIAIS are used.
            UFDestino = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & Me.txt_Cliente.Text, "", "")

            UFEmpresa = frm_Principal.st_UF.Text

            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."
            Application.DoEvents()

            Dim Cod_Pedido_Atual As String

            ' An existing TBL_PEDIDOS row with this CD_ORDEM_SERVICO means an order was already
            ' generated. A numeric result stops the run, which prevents a second order from the
            ' same service order.
            Cod_Pedido_Atual = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_PEDIDOS", "CD_ORDEM_SERVICO = " & Me.lbl_Cod.Text, "", "")

            If IsNumeric(Cod_Pedido_Atual) Then
                MsgBox("Ordem de Serviço já Vinculado ao Pedido de Venda Nr: " & Cod_Pedido_Atual, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter cancels generation.
            If MsgBox("Confirma Gerar Pedido da Ordem de Serviço Nr: " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Staging rows belong to the current user through CD_USUARIO. Deleting them first
            ' removes leftovers from an earlier run, so the count check and the row loop below see
            ' only this order's rows.
            Msg_SQL = "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario

            ConexaoBd.CnBanco.Execute(Msg_SQL)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens."
            Application.DoEvents()

            If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Me.lbl_Cod.Text) > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                Application.DoEvents()

                ' Each product row is staged with CD_LANCAMENTO set to this order's code and
                ' CD_IMPORTACAO set to CD_ORDEM. This insert does not set X_SERVICO, so product
                ' rows keep whatever value the staging table gives that column.
                Itens = True

                Msg_SQL = "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                "(CD_LANCAMENTO, " & _
                "      CD_ITEM," & _
                " CD_MATERIAL, " & _
                "    CD_USUARIO, " & _
                "        NR_QUANTIDADE," & _
                " VL_UNITARIO, " & _
                "VL_TOTAL," & _
                " DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, AL_IPI, PR_COMISSAO, CD_IMPORTACAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE)" & _
                "SELECT " & _
                "                                " & Me.lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & _
                Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, AL_IPI, PR_COMISSAO, CD_ORDEM,      DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE" & _
                " FROM DBO.SEL_ORDEM_SERVICO_ITENS" & _
                " WHERE CD_ORDEM = " & Me.lbl_Cod.Text

                ConexaoBd.CnBanco.Execute(Msg_SQL)

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviços."
            Application.DoEvents()

            If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Me.lbl_Cod.Text) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                Application.DoEvents()
                Servicos = True
                ' Services go into the same staging table: CD_SERVICO fills CD_MATERIAL,
                ' DS_SERVICO fills DS_MATERIAL, the unit is fixed to 'UN' and X_SERVICO is set to
                ' 1. The row loop later uses X_SERVICO to tell services from products.
                Msg_SQL = "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                "(CD_LANCAMENTO, " & _
                "       CD_IMPORTACAO," & _
                " CD_ITEM, " & _
                "CD_MATERIAL, " & _
                "    CD_USUARIO, " & _
                "        NR_QUANTIDADE," & _
                " VL_UNITARIO, " & _
                "VL_TOTAL," & _
                " PR_COMISSAO, AL_ISS, DS_MATERIAL, " & _
                "DS_UNIDADE, " & _
                "X_SERVICO, " & _
                "DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA)" & _
                "SELECT   " & _
                "                                  " & Me.lbl_Cod.Text & ",  " & _
                "CD_ORDEM, " & _
                "    CD_ITEM, " & _
                "      CD_SERVICO, " & _
                Variaveis.Codigo_Usuario & ", " & _
                "       NR_QUANTIDADE," & _
                " VL_UNITARIO, " & _
                "     VL_TOTAL, " & _
                "PR_COMISSAO, AL_ISS,        DS_SERVICO,  'UN',        1,         DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA" & _
                " FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & Me.lbl_Cod.Text
                ConexaoBd.CnBanco.Execute(Msg_SQL)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()

            ' The count covers products and services together. The run continues as long as either
            ' insert produced at least one row for this user.
            If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine & "Pedido não pode ser Gerado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            Else
                ' The separate-orders question is asked only when both kinds exist. With products
                ' only or services only, Servico stays False and everything goes into the one
                ' order.
                If Itens Then
                    If Servicos Then
                        If (MsgBox("Deseja Gerar Lançamentos Separados para Produtos / Serviços?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                            Servico = True
                        End If
                    End If
                End If
            End If

            ' Runs after both staging inserts and before the staged rows are read back, so the row
            ' loop sees its result.
            Call Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' A missing or invalid delivery date is replaced by the server date before the header
            ' insert. The Format(CDate(...)) call there needs a valid date.
            If Not IsDate(Me.txt_DtEntrega.Text) Then Me.txt_DtEntrega.Text = Funcoes.Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
            Application.DoEvents()
            ' Cod_Status_Pedido is a form-level member reset here. It takes CD_ITEM 1 of the
            ' company's fluxograma when one is configured, otherwise a CD_STATUS > 0 from
            ' TBL_STATUS_GLOBAL. A non-numeric result falls back to "1".
            Cod_Status_Pedido = ""

            If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) > 0 Then
                frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                Application.DoEvents()
                Cod_Status_Pedido = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
            Else
                frm_Principal.st_Status.Text = "Buscando Status."
                Application.DoEvents()
                Cod_Status_Pedido = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")
            End If

            If Not IsNumeric(Cod_Status_Pedido) Then
                Cod_Status_Pedido = "1"
            End If

            ' Iniciar a Transação...
            If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub

            ' CD_FRETE is fixed to 1. DT_EMISSAO uses CONVERT style 112, an eight-character
            ' yyyymmdd string that the SUBSTRING of ten characters keeps whole. DT_ENTREGA is
            ' written as a six-digit yyMMdd string. DS_OBS gets the form's text with single quotes
            ' doubled plus a " - Ordem de Serviço Nr. " suffix, which the later updates complete
            ' or replace. VL_COTACAO turns a cotação such as "5,25" into 5.25 and defaults to 1
            ' when the value is not numeric.
            Msg_SQL = "INSERT INTO DBO.TBL_PEDIDOS " & _
            "(    CD_EMPRESA, " & _
            "        CD_FILIAL, " & _
            "            CD_CLIENTE, " & _
            "                CD_STATUS," & _
            " CD_ORDEM_SERVICO, " & _
            "CD_CARTEIRA, " & _
            "CD_FORMA_PAGAMENTO, " & _
            "                     CD_FRETE, " & _
            "   CD_VENDEDOR, " & _
            "                 CD_USUARIO, " & _
            "            CD_USUARIOAT, " & _
            "      DT_EMISSAO, " & _
            "                                             DT_ENTREGA, " & _
            "                                         DT_CADASTRO, DT_ATUALIZACAO," & _
            " CD_TABELA_PRECO, " & _
            " " & _
            "                                               DS_OBS                                        ," & _
            " CD_MOEDA " & _
            "                                                   , " & _
            "VL_COTACAO" & _
            ")" & _
            "VALUES                      (" & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Me.txt_Cliente.Text & ",  " & Cod_Status_Pedido & ", " & Me.lbl_Cod.Text & ", " & CLng(Me.txt_Carteira.Text) & ", " & CLng(Me.txt_FrPagto.Text) & ", 1,       " & Me.txt_Vendedor.Text & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), '" & Format(CDate(Me.txt_DtEntrega.Text), "yyMMdd") & "', GETDATE(), " & " GETDATE(), " & _
            IIf(IsNumeric(Me.txt_Tabela_Preco.Text), Me.txt_Tabela_Preco.Text, "NULL") & ", '" & Replace(Me.txt_OBS.Text, "'", "''") & " - Ordem de Serviço Nr. ', " & If(IsNumeric(Me.txt_Moeda.Text), Me.txt_Moeda.Text, "NULL") & ", " & If(IsNumeric(MoedaCliente.Vl_Ultima_Cotacao), Replace(MoedaCliente.Vl_Ultima_Cotacao, ",", "."), 1) & ")"

            ConexaoBd.CnBanco.Execute(Msg_SQL)

            ' The new header's identity links every item, serial number and service row inserted
            ' below. When it is not numeric, the whole row-writing block is skipped.
            Cod_Pedido = Funcoes.Busca_Identity("TBL_PEDIDOS")

            If IsNumeric(Cod_Pedido) Then
                ' Rd_Pesquisa is opened once, then reused and closed for each SEL_MATERIAIS
                ' lookup. Rd_Itens_Servicos is the client-side cursor that drives the main loop.
                Dim Rd_Itens_Servicos As New ADODB.Recordset
                Dim Rd_Pesquisa As New ADODB.Recordset

                With Rd_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient
                End With

                With Rd_Itens_Servicos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    ' Ordering by CD_IMPORTACAO keeps rows of the same source order together,
                    ' which the Cod_Importacao change test near the end of the loop depends on.
                    Ds_SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rd_Itens_Servicos, Ds_SQL)

                    Ds_SQL = String.Empty

                    If Rd_Itens_Servicos.RecordCount > 0 Then
                        ' Ajuste de Produtos...
                        Dim i_Produtos As Integer = 1
                        ' Ajuste de Serviços...
                        Dim i_Servicos As Integer = 1

                        Rd_Itens_Servicos.MoveFirst()

                        Do While Not Rd_Itens_Servicos.EOF
                            ' Caso não Busque Serviço do Produto...
                            If Rd_Itens_Servicos.Fields("X_SERVICO").Value = False Then
                                Cod_CME = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rd_Itens_Servicos.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rd_Itens_Servicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                                Ds_CME = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rd_Itens_Servicos.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rd_Itens_Servicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

                                ' Busca CME Definida na Tabela de Produtos - Caso Não Esteja no Movimento...
                                If Not IsNumeric(Cod_CME) Then
                                    With Rd_Pesquisa
                                        ' Caso o Objeto já Esteja Aberto, Fechá-lo...
                                        If .State = Global.ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                        ' Montar BD de Pesquisa...
                                        Ds_SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF" & _
                                        " FROM DBO.SEL_MATERIAIS" & _
                                        " WHERE (CD_MATERIAL = " & Rd_Itens_Servicos.Fields("CD_MATERIAL").Value & ")"
                                        ' Executar a Pesquisa...
                                        Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rd_Pesquisa, Ds_SQL)
                                        ' Limpar Ds_SQL
                                        Ds_SQL = String.Empty
                                        ' Busca Código e Descrição de Produto/Serviço
                                        If UFDestino = UFEmpresa Then
                                            ' A NULL column yields an empty string, which fails
                                            ' the IsNumeric check below and stops the run with the
                                            ' product's name in the message.
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Cod_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                Cod_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                Ds_CME = .Fields("DS_CME_DUF").Value
                                            Else
                                                Ds_CME = ""
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Cod_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                Cod_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                Ds_CME = .Fields("DS_CME_FUF").Value
                                            Else
                                                Ds_CME = ""
                                            End If
                                        End If

                                        .Close()
                                    End With
                                End If

                                ' Bloqueia Natureza Vazia...
                                If Not IsNumeric(Cod_CME) Then
                                    ' Fecha a Transação...
                                    Call Procedures.Transacao_Cancelar(Me)
                                    Call MsgBox("Natureza do Estoque do Produto: " & Rd_Itens_Servicos.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Rd_Itens_Servicos.Close()
                                    Rd_Itens_Servicos = Nothing
                                    Call Procedures.Loading_Fim(False)
                                    Exit Sub
                                End If

                            End If

                            ' Service rows only need a CME when they stay in this order. With
                            ' Servico True they are neither checked nor written here.
                            If Not Servico Then
                                If Rd_Itens_Servicos.Fields("X_SERVICO").Value = True Then
                                    With Rd_Pesquisa
                                        ' Caso o Objeto já Esteja Aberto, Fechá-lo...
                                        If .State = Global.ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                        ' Montar BD de Pesquisa...
                                        Ds_SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF" & _
                                        " FROM DBO.SEL_MATERIAIS" & _
                                        " WHERE (CD_MATERIAL = " & Rd_Itens_Servicos.Fields("CD_MATERIAL").Value & ")"
                                        ' Executar a Pesquisa...
                                        Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rd_Pesquisa, Ds_SQL)
                                        ' Limpar Ds_SQL
                                        Ds_SQL = String.Empty
                                        ' Busca Código e Descrição de Produto/Serviço
                                        If UFDestino = UFEmpresa Then
                                            ' Same DUF/FUF choice as for products, by comparing
                                            ' the client's UF with the company's, but here the
                                            ' value is always read from SEL_MATERIAIS because
                                            ' staged service rows carry no CME lookup.
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Cod_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                Cod_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                Ds_CME = .Fields("DS_CME_DUF").Value
                                            Else
                                                Ds_CME = ""
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Cod_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                Cod_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                Ds_CME = .Fields("DS_CME_FUF").Value
                                            Else
                                                Ds_CME = ""
                                            End If
                                        End If

                                        .Close()
                                    End With
                                    ' Caso Busque Serviço do Produto...
                                    ' Bloqueia Natureza Vazia...
                                    If Not IsNumeric(Cod_CME) Then
                                        ' Fecha a Transação...
                                        Call Procedures.Transacao_Cancelar(Me)
                                        Call MsgBox("Natureza do Estoque do Serviço: " & Rd_Itens_Servicos.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        Rd_Itens_Servicos.Close()
                                        Rd_Itens_Servicos = Nothing
                                        Call Procedures.Loading_Fim(False)
                                        Exit Sub
                                    End If
                                End If
                            End If
                            ' Cd_Importação - Período, Documento Origem...
                            If IsNumeric(Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value) Then
                                Al_ICMS = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rd_Itens_Servicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                                ' Definir Aliquotas Impostos Federais Produto/Serviço...
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            Else
                                Al_ICMS = "0,00"
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If

                            ' These are reset on every row so that PIS, COFINS, margin and
                            ' substitution rates from a previous product do not carry over to a
                            ' row whose tax grid leaves them unset.
                            Al_COFINS = 0
                            Al_PIS = 0
                            Margem_SF = 0
                            Al_ICMS_SUBST = 0

                            If Rd_Itens_Servicos.Fields("X_SERVICO").Value = False Then
                                ' The tax grid is queried only for products, using the client, the
                                ' material and the destination UF. Its first row is the only one
                                ' read.
                                dtsGT = Funcoes.Get_Grade_Tributaria(Me, "", Me.txt_Cliente.Text, Rd_Itens_Servicos.Fields("CD_MATERIAL").Value, UFDestino, False, 0, 0)

                                If dtsGT.Tables.Count > 0 Then
                                    If dtsGT.Tables(0).Rows.Count > 0 Then
                                        ' A numeric CD_CME_SAIDA from the grid replaces the CME
                                        ' found earlier. Otherwise the staged or registration
                                        ' value is kept.
                                        If IsNumeric(dtsGT.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()) Then
                                            Cod_CME = dtsGT.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()
                                            Ds_CME = dtsGT.Tables(0).Rows(0)("DS_CME_SAIDA").ToString()
                                        End If

                                        ' A positive reduction in the grid is taken as is. Zero
                                        ' defers to Validar_Reducao, which receives the material
                                        ' and the current PR_REDUCAO.
                                        If CDbl(dtsGT.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()) > 0 Then
                                            PR_REDUCAO = dtsGT.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()
                                        Else
                                            PR_REDUCAO = Funcoes.Validar_Reducao(Me, Rd_Itens_Servicos.Fields("CD_MATERIAL").Value, PR_REDUCAO)
                                        End If
                                        Margem_SF = dtsGT.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                                        Al_ICMS = dtsGT.Tables(0).Rows(0)("AL_ICMS").ToString()
                                        Al_ICMS_SUBST = dtsGT.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString()
                                        ' PIS and COFINS are copied only when the grid value is
                                        ' positive. A zero there leaves the 0 set at the top of
                                        ' the row.
                                        If CDbl(dtsGT.Tables(0).Rows(0)("AL_PIS").ToString()) > 0 Then
                                            Al_PIS = dtsGT.Tables(0).Rows(0)("AL_PIS").ToString()
                                        End If
                                        If CDbl(dtsGT.Tables(0).Rows(0)("AL_COFINS").ToString()) > 0 Then
                                            Al_COFINS = dtsGT.Tables(0).Rows(0)("AL_COFINS").ToString()
                                        End If
                                    Else
                                        ' With no grid row, ICMS comes from Get_Aliquota_ICMS with
                                        ' the staged rate passed in, and the reduction again from
                                        ' Validar_Reducao. The else branch below does the same
                                        ' when the grid query returns no table at all.
                                        Al_ICMS = Get_Aliquota_ICMS(Rd_Itens_Servicos.Fields("CD_MATERIAL").Value, Al_ICMS)
                                        PR_REDUCAO = Funcoes.Validar_Reducao(Me, Rd_Itens_Servicos.Fields("CD_MATERIAL").Value, PR_REDUCAO)
                                    End If
                                Else
                                    Al_ICMS = Get_Aliquota_ICMS(Rd_Itens_Servicos.Fields("CD_MATERIAL").Value, Al_ICMS)
                                    PR_REDUCAO = Funcoes.Validar_Reducao(Me, Rd_Itens_Servicos.Fields("CD_MATERIAL").Value, PR_REDUCAO)
                                End If
                            End If

                            If Rd_Itens_Servicos.Fields("X_SERVICO").Value = False Then
                                ' Gravar Itens Pedido...
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                ' The CD_CME written to TBL_PEDIDOS_ITENS comes from
                                ' ObterCodigoNatureza for this client, branch, company and
                                ' material, not from Cod_CME. Its description is read from
                                ' TBL_CME.
                                Dim Codigo_Natureza = ObterCodigoNatureza(txt_Cliente.Text, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa, Rd_Itens_Servicos.Fields("CD_MATERIAL").Value)

                                ' The formatted description and the two classification values
                                ' further down are concatenated without added quotes, so
                                ' FormatarTexto's output is placed into the SQL exactly as
                                ' returned.
                                Dim txtnaturezas = FormatarTexto(Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", $"CD_CME = {Codigo_Natureza}", "", ""), Nothing)

                                ' The classification may be Nothing. The ?. operators in the
                                ' insert then pass Nothing to FormatarTexto for both IBS/CBS
                                ' columns.
                                Dim classificacaoTributaria As ClassificacaoTributaria = ObterClassificacaoTributaria(Codigo_Natureza)

                                ' The insert copies the staged row through INSERT ... SELECT,
                                ' filtered by user and the staged CD_ITEM. Only the line number
                                ' i_Produtos, the salesperson, the CME, the rates and the
                                ' timestamp come from this code. Each rate goes CDbl first, then
                                ' comma to dot, so 18,5 is written as 18.5.
                                Msg_SQL = "INSERT INTO DBO.TBL_PEDIDOS_ITENS (CD_PEDIDO," & _
                                "              CD_ITEM," & _
                                "         CD_VENDEDOR, " & _
                                "              CD_MATERIAL, " & _
                                "    CD_USUARIO, " & _
                                "             CD_USUARIOAT, " & _
                                "           CD_CME, " & _
                                "                  DS_CME, " & _
                                "      CD_ENTIDADE_VENDA_ORDEM,CD_TIPO_EMBALAGEM, CD_LOTE, " & _
                                "   NR_QUANTIDADE, " & _
                                "AL_ICMS, " & _
                                "   AL_PIS, " & _
                                "   AL_COFINS, " & _
                                "   Al_ICMS_SUBST, " & _
                                "    AL_MARGEM_SUBST," & _
                                " PR_REDUCAO," & _
                                " AL_IPI, " & _
                                "VL_UNITARIO, " & _
                                "VL_TOTAL, " & _
                                "   DS_MATERIAL," & _
                                " VL_DESCONTO, " & _
                                "PR_DESCONTO, " & _
                                "DS_UNIDADE, PR_COMISSAO, DS_OBS, " & _
                                "                      DT_ATUALIZACAO," & _
                                " VL_UNITARIO_MOEDA," & _
                                "VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, " & _
                                "       NR_CORTE, NR_DENSIDADE, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" & _
                                ")" & _
                                "SELECT                             " & Cod_Pedido & ", " & i_Produtos & ", " & Me.txt_Vendedor.Text & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Codigo_Natureza & ", " & txtnaturezas & ", CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(Al_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(Al_ICMS_SUBST), ",", ".") & ", " & Replace(CDbl(Margem_SF), ",", ".") & ", " & Replace(CDbl(PR_REDUCAO), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS," & _
                                " GETDATE()     , VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, " & FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs, Nothing) & ", " & FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria, Nothing) & _
                                " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & Rd_Itens_Servicos.Fields("CD_ITEM").Value
                                ConexaoBd.CnBanco.Execute(Msg_SQL)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & i_Produtos & "."
                                Application.DoEvents()

                                ' Importar Série para Pedidos...
                                Msg_SQL = "INSERT INTO DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE (CD_PEDIDO," & _
                                "          CD_ITEM," & _
                                "     CD_ITEM_PEDIDO, " & _
                                "  CD_USUARIO, " & _
                                "             CD_USUARIOAT, " & _
                                "       CD_MATERIAL, " & _
                                " DS_MATERIAL, " & _
                                "DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_PEDIDO)" & _
                                "SELECT                                       " & Cod_Pedido & ", CD_ITEM, " & i_Produtos & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM" & _
                                " FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & i_Produtos
                                ConexaoBd.CnBanco.Execute(Msg_SQL)

                                ' Only advanced for product rows, so serial numbers stay aligned
                                ' with the product lines when services are mixed in.
                                i_Produtos = i_Produtos + 1
                            Else
                                ' Busca Alíquotas dos Impostos Federais e Retenções na Base de Dados.
                                If Not Servico Then
                                    ' Get_Aliquota_Impostos receives the service's CME and code.
                                    ' The IRRF, INSS and CSLL values written below are read from
                                    ' the form-level rate fields after this call, replacing the
                                    ' "0,00" set above.
                                    Call Get_Aliquota_Impostos(Cod_CME, Rd_Itens_Servicos.Fields("CD_MATERIAL").Value)

                                    ' Gravar Itens Pedido...
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                    Application.DoEvents()

                                    ' CD_MATERIAL of the staged service row holds the CD_SERVICO
                                    ' copied earlier. Ds_CME has its quotes doubled because it is
                                    ' wrapped in quotes here, and DS_OBS feeds
                                    ' DS_INFO_ADICIONAL_NFE.
                                    Msg_SQL = "INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (CD_PEDIDO," & _
                                    "              CD_ITEM, " & _
                                    "                CD_VENDEDOR, " & _
                                    "              CD_SERVICO, " & _
                                    "             CD_USUARIO, " & _
                                    "             CD_USUARIOAT, " & _
                                    "           CD_CME, " & _
                                    " DS_CME, " & _
                                    "NR_QUANTIDADE, " & _
                                    "VL_UNITARIO, " & _
                                    "VL_TOTAL, " & _
                                    "PR_COMISSAO, AL_ISS, " & _
                                    "    AL_IRRF, " & _
                                    "AL_INSS, " & _
                                    "AL_CSLL, " & _
                                    "DS_SERVICO, " & _
                                    " DS_UNIDADE," & _
                                    " DS_INFO_ADICIONAL_NFE," & _
                                    " DT_ATUALIZACAO," & _
                                    " VL_UNITARIO_MOEDA," & _
                                    " VL_TOTAL_MOEDA" & _
                                    ")" & _
                                    "SELECT                            " & Cod_Pedido & ", " & i_Servicos & ", " & Me.txt_Vendedor.Text & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS," &
                                    " GETDATE()     , VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA" & _
                                    " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & Rd_Itens_Servicos.Fields("CD_ITEM").Value & ""
                                    ConexaoBd.CnBanco.Execute(Msg_SQL)

                                    i_Servicos = i_Servicos + 1
                                End If
                            End If
                            ' Macro para Atualizar Ordem de Serviço para "ATENDIDO" e 
                            ' Acrescentar Nr. de Pedido Importado nas Observações do Pedido de Vendas.
                            If IsNumeric(Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value) Then
                                If Cod_Importacao <> Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value.ToString Then
                                    Cod_Importacao = Rd_Itens_Servicos.Fields("CD_IMPORTACAO").Value

                                    ' Altera Status para "ATENDIDO"...
                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Cod_Importacao)
                                    Call Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", Cod_Importacao), "TBL_ORDEM_SERVICO", "")

                                    ' Acrescentar Pedido Importado nas Observações de Pedido de Vendas...
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()

                                    Dim Ds_Temp As String = ""

                                    ' Without the plate/km option, the source order number is
                                    ' appended to the header observation. For order 123, "... -
                                    ' Ordem de Serviço Nr. " becomes "... - Ordem de Serviço Nr.
                                    ' 123", with two spaces because the header text already ends
                                    ' in one.
                                    If Not utilizaPlacaKmObsOS Then
                                        Ds_Temp = String.Format("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' {0}' WHERE CD_PEDIDO = {1}", Cod_Importacao, Cod_Pedido)

                                        ConexaoBd.CnBanco.Execute(Ds_Temp)
                                    End If
                                End If
                            End If
                            ' Ajuste do Sistema
                            Application.DoEvents()

                            Rd_Itens_Servicos.MoveNext()
                        Loop

                        Dim ObservacaoOS As String = ""

                        ' With the option on, the loop left DS_OBS alone. Here the "- Ordem de
                        ' Serviço Nr." text is removed, and a CR/LF plus the plate and km text
                        ' from BuscarPlacaKmOrdemServico, with quotes doubled, is appended.
                        If (utilizaPlacaKmObsOS) Then
                            ObservacaoOS = Funcoes.BuscarPlacaKmOrdemServico(CInt(Me.lbl_Cod.Text))
                            ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_PEDIDOS SET DS_OBS = REPLACE(DS_OBS, '- Ordem de Serviço Nr.', '') + CHAR(13)+CHAR(10) +'{0}' WHERE CD_PEDIDO = {1}", Replace(ObservacaoOS, "'", "''"), Cod_Pedido))
                        End If
                    End If

                    ' Rd_Itens_Servicos is closed on every path that reaches here, including when
                    ' it returned no rows. Rd_Pesquisa was already closed after each lookup, so it
                    ' is only released.
                    Rd_Itens_Servicos.Close()
                    Rd_Itens_Servicos = Nothing
                    Rd_Pesquisa = Nothing
                End With
            End If

            Msg = "PEDIDO DE VENDA GERADO COM SUCESSO!"

            ' With separate orders, Gera_Pedidos_Servicos runs before the commit, so a failure
            ' there also rolls back the product order. The transaction is committed only when it
            ' returns True.
            If Servico Then
                ' Gerar Pedido de Serviço... 
                If Not Gera_Pedidos_Servicos() Then
                    Call Procedures.Transacao_Cancelar(Me)
                    Call Procedures.Loading_Fim(False)
                    Exit Sub
                Else
                    ' Encerra a Transação...
                    If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Pedido Nr.: " & Cod_Pedido & "."
                Application.DoEvents()
                ' Verificar se o Pedido tem Produtos, caso Não possua, excluir...
                If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & Cod_Pedido) <= 0 Then
                    ' Excluir Pedido sem Produtos...
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Pedido Nr.: " & Cod_Pedido & "."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = " & Cod_Pedido)

                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Msg = Msg & vbNewLine & "Código de Lançamento Número: " & Variaveis.Codigo_Pesquisado
                        Cod_Pedido = Variaveis.Codigo_Pesquisado
                    End If
                Else
                    ' When both orders remain, the message lists both codes.
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Msg = Msg & vbNewLine & "Códigos de Lançamento Números: " & Cod_Pedido & " e " & Variaveis.Codigo_Pesquisado
                    Else
                        Msg = Msg & vbNewLine & "Código de Lançamento Número: " & Cod_Pedido
                    End If
                End If
            Else
                ' Encerra a Transação...
                If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub

                Msg = Msg & vbNewLine & "Código de Lançamento Número: " & Cod_Pedido
            End If

            ' Payments recorded on the service order identified by txt_Codigo are copied to the
            ' generated order. This happens after the commit, so it is not part of the
            ' transaction.
            Dim pagamentos As New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OrdemServico, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Pagar, txt_Codigo.Text)
            pagamentos.CopiarPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, Cod_Pedido, False)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()
            ' Cost apportionment and totals are recalculated by stored procedures for the
            ' generated order, and again below for the separate service order, after all rows are
            ' in place.
            Call ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Cod_Pedido)
            Call ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_PEDIDOS " & Cod_Pedido)
            ' Calcular Rateio e Total do Pedido de Serviço...
            If Servico Then
                Call ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Variaveis.Codigo_Pesquisado)
                Call ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_PEDIDOS " & Variaveis.Codigo_Pesquisado)
            End If

            ' Calcular Impostos Cabeçalho
            Call Funcoes.Verifica_Regra_Impostos(Me, Cod_Pedido, 3)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", Cod_Pedido, Me.txt_Cliente.Text)

            Call Procedures.Loading_Fim(False)

            ' The service order is reloaded so the form shows the status set to 2 above.
            ' Codigo_Pesquisado is then set to the order code, which is what it holds when the
            ' order screen is opened below.
            Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text
            Call Me.Localizar()

            MsgBox(Msg, MsgBoxStyle.Information, My.Application.Info.Title)

            Variaveis.Codigo_Pesquisado = Cod_Pedido

            Cod_Pedido = String.Empty
            Cod_Importacao = String.Empty

            If Variaveis.Codigo_Pesquisado > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Pedido Padrão."
                Application.DoEvents()

                ' NR_TELA_PEDIDO_PENDENTE_ABRIR picks the order screen: 0 is frm_Pedidos, 1 is
                ' frm_Pedidos_Balcao and 2 is frm_Pedidos_Rapido. Other numbers open nothing, and
                ' a non-numeric value opens frm_Pedidos.
                Dim Tela_Pedido As String = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_TELA_PEDIDO_PENDENTE_ABRIR", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

                Variaveis.frm_Nome = "CHAMOU_CADASTRO"

                If IsNumeric(Tela_Pedido) Then
                    Select Case Tela_Pedido
                        Case 0
                            ' Disposing an open instance first makes the VB default form instance
                            ' be recreated, so the screen opens fresh and starts from the current
                            ' Codigo_Pesquisado.
                            If Not frm_Pedidos.IsDisposed Then frm_Pedidos.Dispose()
                            Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                        Case 1
                            If Not frm_Pedidos_Balcao.IsDisposed Then frm_Pedidos_Balcao.Dispose()
                            Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Balcao, 0)
                        Case 2
                            If Not frm_Pedidos_Rapido.IsDisposed Then frm_Pedidos_Rapido.Dispose()
                            Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Rapido, 0)
                    End Select
                Else
                    frm_Pedidos.Dispose()
                    Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The rollback sits in its own empty Try because the error may have occurred before
            ' the transaction started or after it was committed. A failure of the rollback itself
            ' must not hide the original error reported by Trata_Erros.
            Try
                Call Procedures.Transacao_Cancelar(Me)
            Catch
            End Try

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
