' Turns the order loaded in this form into a quote record (TBL_ORCAMENTOS) with its items and
' services, then marks the order and opens the new quote. Gera_Orcamento_Dav first finds or
' creates the global status flagged X_ORCAMENTO and reads the configured situation status. It then
' checks that the order has values, has no validation errors and has no existing quote, and asks
' the user to confirm. After that it copies the header, items and services with INSERT...SELECT
' over the shared CnBanco connection, and copies payments. Every step is ordered: the header
' insert must come first, because its key is read back and reused for every child row.
Imports Mivorio.Empresarial.Entities.Faturamento
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports ADODB

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the order shown in lbl_Cod and txt_Codigo, and writes progress text to
    ''' frm_Principal.st_Status. It returns early, without writing anything, on any failed check
    ''' before the confirmation prompt.
    ''' </summary>
    Private Sub Gera_Orcamento_Dav()


        ' Any exception from the conversions, SQL or recordset calls below is caught once at the
        ' end and handed to Trata_Erros. Statements already executed before the failure stay
        ' executed.
        Try
            ' verifica se o pedido foi localizado, caso contrario perde a refencia.
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A non-numeric code means no order is loaded, so the method leaves silently
                ' without any message.
                Exit Sub
            End If

            Dim Status_Orcamento As String

            '//// apura o codigo de geração de status orçamento.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Geração de Orçamento."
            Application.DoEvents()

            ' Looks up the CD_STATUS of the row with X_ORCAMENTO = 1. A non-numeric result is
            ' treated as "not found".
            Status_Orcamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_ORCAMENTO = 1", "", "")

            '//// caso nao tenha status de cotação, insere um.
            If Not IsNumeric(Status_Orcamento) Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Status de Geração de Orçamento."
                Application.DoEvents()

                ' Creates the missing status row, with Codigo_Usuario as both creating and
                ' updating user. The lookup is then repeated to obtain its code.
                CnBanco.Execute("INSERT INTO DBO.TBL_STATUS_GLOBAL(    CD_USUARIO,             CD_USUARIOAT,        DS_STATUS,                       X_ORCAMENTO)" & vbNewLine _
                                & "VALUES                           (" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & "'GERADO/FATURADO PARA ORÇAMENTO', 1)")

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Geração de Orçamento Gravado."
                Application.DoEvents()

                ' Same query as before. It should now find the row just inserted.
                Status_Orcamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_ORCAMENTO = 1", "", "")
            End If


            '//// se nao encontrar o status de orçamento MESMO, aborta a operacao
            If Not IsNumeric(Status_Orcamento) Then
                ' Reached only if both lookups failed. Nothing has been written to orders or
                ' quotes at this point.
                MsgBox("Status de Geração de Orçamentos não Localizado! Verifique o Cadastro de Status." & vbNewLine _
                       & "[Menu / Faturamento / Cadastros / Status]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If


            '//// localiza o status de orçamento, selecionado nas configuracoes.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações de Geração de Orçamento."
            Application.DoEvents()

            Dim Status_Orcamento_Emitido As String
            ' Default used when the configuration returns no tables.
            Status_Orcamento_Emitido = "0"

            Dim dt_Config_Orcamento As New DataSet
            dt_Config_Orcamento = Get_Configuracoes_Orcamentos()

            If dt_Config_Orcamento.Tables.Count > 0 Then
                ' Only the first row of the first table is read. If that table has no rows,
                ' Rows(0) raises and the Catch reports it.
                Status_Orcamento_Emitido = dt_Config_Orcamento.Tables(0).Rows(0)("CD_STATUS_SITUACAO").ToString
            End If

            '//// valida se o pedido tem itens lançados, antes da geração do orçamento
            If CDbl(ed_VlProdutos.Text) <= 0 And CDbl(ed_VlServicos.Text) <= 0 Then
                ' Runs only when both products and services are zero or less. For example, 0 and 0
                ' aborts, while 0 and 150 proceeds. CDbl on non-numeric text raises into the
                ' Catch.
                MsgBox("Nenhum Produto/Serviço Lançado no Pedido Atual!" & vbNewLine _
                       & "Impossível Gerar o Orçamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' When Verifica_ErrorProvider returns True, the user is warned and focus goes to the
            ' field flagged in frm_Principal.ErrorProvider.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            '//verifica se o pedido ja tem orçamento
            Dim rst_Verifica As New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With rst_Verifica
                .ActiveConnection = CnBanco
                ' 3 is ADO's client-side cursor (adUseClient), which gives RecordCount a real
                ' value for the check below.
                .CursorLocation = 3
            End With

            Dim SQL_TBL As String
            ' This query takes the order code from txt_Codigo, converted with CLng. The other
            ' queries in this method use lbl_Cod.
            SQL_TBL = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_PEDIDO = " & CLng(txt_Codigo.Text)

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Verifica, SQL_TBL)

            SQL_TBL = vbNullString

            ' A quote already linked to this order blocks a second one. Only the first
            ' CD_ORCAMENTO found is shown.
            If rst_Verifica.RecordCount > 0 Then
                MsgBox("Atenção Orçamento-Dav já gerado com esse pedido!" & vbNewLine _
                        & "Código do Lançamento do Orçamento: " & rst_Verifica.Fields!CD_ORCAMENTO.Value,
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' The recordset is closed on this early exit as well as on the normal path.
                rst_Verifica.Close()

                Exit Sub

            End If

            rst_Verifica.Close()

            '//Limpa as variaveis de recordset.
            rst_Verifica = Nothing

            ' DefaultButton2 makes "No" the default, so pressing Enter cancels instead of
            ' generating.
            If MsgBox("Confirma Geração para Orçamento-Dav do pedido atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            '//Verifica Configuração se Grava o Número do Pedido na Observação
            Dim Ds_Descricao As String
            Ds_Descricao = vbNullString

            ' With the flag on, OBS "Entregar cedo" and order 57 give "Entregar cedo - Pedido Nr.
            ' 57". An empty OBS gives "Pedido Nr. 57". With the flag off, only the trimmed OBS is
            ' kept.
            If X_Exportar_Cod_Pedido_OBS_NF = True Then
                If Trim(txt_OBS.Text) <> "" Then
                    Ds_Descricao = Trim(txt_OBS.Text) & " - Pedido Nr. " & lbl_Cod.Text
                Else
                    Ds_Descricao = "Pedido Nr. " & lbl_Cod.Text
                End If
            Else
                Ds_Descricao = Trim(txt_OBS.Text)
            End If
            '//Fim

            '///// grava o cabecalho do orçamento, importado
            frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Dav."
            Application.DoEvents()

            Dim Codigo_Orcamento As Long

            ' Copies the header from SEL_PEDIDOS. The constants 19, 1, 'Inclusos' and '10 Dias' go
            ' into CD_ORIGEM_DADOS, CD_STATUS, DS_IMPOSTOS and DS_VALIDADE. CD_CLIENTE and
            ' DS_CLIENTE fill CD_ENTIDADE and DS_ENTIDADE_DIGITADA. Single quotes in the
            ' description are doubled so the literal stays valid. CD_STATUS_SITUACAO becomes NULL
            ' when the configured value is not numeric. The insert and select column lists are
            ' matched by position, so both must change together.
            CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS(CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_STATUS, CD_ENTIDADE, CD_VENDEDOR_INDICADOR, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DS_IMPOSTOS, DS_CABECALHO,           DS_OBS,                               DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, PR_DESCONTO, VL_DESCONTO, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_ENTIDADE_DIGITADA, VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITENS, CD_TABELA_PRECO, CD_PEDIDO,    CD_STATUS_SITUACAO,                                   NR_PESO_LIQUIDO, NR_QUANTIDADE, NR_PESO_BRUTO,NR_ITEM_ENDERECO_ENTREGA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS) SELECT" _
                            & "						    CD_EMPRESA, CD_FILIAL, 19,              1,         CD_CLIENTE,  CD_VENDEDOR_INDICADOR, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, 'Inclusos',  DS_CABECALHO_ORCAMENTO, '" & Replace(Trim(Ds_Descricao), "'", "''") & "', '10 Dias',   DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, PR_DESCONTO, VL_DESCONTO, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_CLIENTE,           VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITENS, CD_TABELA_PRECO, CD_PEDIDO," & IIf(IsNumeric(Status_Orcamento_Emitido), Status_Orcamento_Emitido, "NULL") & ", NR_PESO_LIQUIDO, NR_QUANTIDADE, NR_PESO_BRUTO,NR_ITEM_ENDERECO_ENTREGA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS " _
                             & "FROM dbo.SEL_PEDIDOS WHERE CD_PEDIDO = " & lbl_Cod.Text)

            ' Read straight after the header insert. This value becomes CD_ORCAMENTO for every
            ' item and service row below.
            Codigo_Orcamento = Busca_Identity("DBO.TBL_ORCAMENTOS")

            ' Called with the filter for the new header row only.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Orcamento), "TBL_ORCAMENTOS", "")

            '//// grava os itens do orçamento, importado
            Dim rst_Itens As New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With rst_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            SQL_TBL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

            ' The recordset only supplies CD_ITEM values. Each pass inserts exactly one item by
            ' filtering the view on order and CD_ITEM. An order with no items skips the loop.
            rst_Itens.Open(SQL_TBL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_TBL = vbNullString

            Do While Not rst_Itens.EOF
                frm_Principal.st_Status.Text = "Aguarde Gerando Itens."
                Application.DoEvents()
                ' The select list repeats the insert columns in the same order, with the new quote
                ' code as a literal in the first position. Adding a column means editing both
                ' lists at the same place.
                CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_ITENS(CD_ORCAMENTO,               CD_ITEM,  CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ENTREGA, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_IPI, VL_ICMS, VL_PIS, VL_COFINS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO, VL_BASE_ICMS, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO  )SELECT" _
                                & "							     " & Codigo_Orcamento & ",  CD_ITEM,  CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ENTREGA, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_IPI, VL_ICMS, VL_PIS, VL_COFINS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO, VL_BASE_ICMS, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO  " _
                                & "FROM dbo.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & rst_Itens.Fields!CD_ITEM.Value)

                rst_Itens.MoveNext()

            Loop

            ' Closed only after the loop has consumed every row.
            rst_Itens.Close()

            '//Limpa as variaveis de recordset.
            rst_Itens = Nothing

            '///// grava os servicos do orçamento, importado.
            Dim rst_Servicos As New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With rst_Servicos
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            SQL_TBL = "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text

            ' Same per-row pattern as the items, driven by CD_ITEM of each service line.
            rst_Servicos.Open(SQL_TBL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            SQL_TBL = vbNullString

            Do While Not rst_Servicos.EOF

                frm_Principal.st_Status.Text = "Aguarde Gerando Serviços."
                Application.DoEvents()

                ' Copies one service line per pass. The column order must match between the insert
                ' list and the select list.
                CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_SERVICOS(CD_ORCAMENTO,           CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, AL_ISS, VL_ISS, AL_IRRF, AL_INSS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO_RATEADO)SELECT" _
                                & "							     " & Codigo_Orcamento & ", CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, AL_ISS, VL_ISS, AL_IRRF, AL_INSS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO_RATEADO FROM dbo.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & rst_Servicos.Fields!CD_ITEM.Value)

                rst_Servicos.MoveNext()

            Loop
            ' Closed after all services have been copied.
            rst_Servicos.Close()

            '//Limpa as variaveis de recordset.
            rst_Servicos = Nothing

            '//// atualiza status do pedido, avisando que ja foi gerado o orcamento.

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido"
            Application.DoEvents()

            ' Sets the order's status to the quote status found or created at the start. This is
            ' also how later runs can see that the order was converted.
            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Status_Orcamento & " WHERE CD_PEDIDO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Copies the order's receivable payments, keyed by txt_Codigo, to the new quote. The
            ' final False argument is passed through to CopiarPagamentos unchanged.
            Call New PagamentoLancamentoServico(OrigemPagamento.pedido, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text)).CopiarPagamentos(OrigemPagamento.Orcamento, CInt(Codigo_Orcamento), False)

            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & Codigo_Orcamento, MsgBoxStyle.Information, My.Application.Info.Title)

            '//verifica como retorna ao lancamento do pedido atual.
            Codigo_Pesquisado = lbl_Cod.Text

            ' Codigo_Pesquisado is set to the order code just before this call, so Localizar runs
            ' with the order's code. It is then switched to the new quote code.
            Localizar()

            '//traz para tela o lançamento gerado.
            Codigo_Pesquisado = Codigo_Orcamento

            ' Holds whenever the read-back key is positive. A zero result skips opening the quote
            ' screen.
            If Codigo_Pesquisado > 0 Then
                '//seta o nome do formulario que irá chamar o cadastro.
                frm_Nome = "CHAMOU_CADASTRO"

                If Not frm_Orcamentos.IsDisposed Then
                    frm_Orcamentos.Dispose()            ' se o objeto já foi criado antes, é excluido e carregado neste ponto
                End If

                ' Both quote forms are disposed before Get_Tela_Padrao(1) runs. frm_Nome and
                ' Codigo_Pesquisado have already been set at this point.
                If Not frm_Orcamentos_Balcao.IsDisposed Then
                    frm_Orcamentos_Balcao.Dispose()
                End If

                Call Get_Tela_Padrao(1)

                ' A second GravarMD5 call, this time naming the services table with the same
                ' CD_ORCAMENTO filter.
                Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Orcamento), "TBL_ORCAMENTOS_SERVICOS", "")

            End If
            ' Clears the local key once the screen has been handled.
            Codigo_Orcamento = 0

        Catch ex As Exception
            ' The message sent to Trata_Erros combines the exception text with the current method
            ' name, plus the form name.
            Call Trata_Erros(ex.Message _
                             & vbNewLine _
                             & "Natureza do Evento: " _
                             & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
