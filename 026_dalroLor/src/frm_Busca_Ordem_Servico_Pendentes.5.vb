' Builds a sales invoice posting from the service order selected in dgv_Pesquisa when the invoice
' button is clicked. Guard checks run first: client block, pending receivables, grouping, an
' existing invoice or PDV coupon, and user confirmation. The order's items, services and raw
' materials are then copied into the per-user TMP_IMPORTAR_LANCAMENTOS staging table. Inside a
' transaction, the header, item or service lines, order and quote status and stock are written.
' After commit, cost allocation and totals run and the invoice screen opens. Shared state such as
' Cod_Ordem_Servico, Codigo_Usuario and Codigo_Pesquisado links these steps.
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Reflection
Imports Mivorio.Financeiro
Imports nMivorio.ServicosBancarios
Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every order value is read from dgv_Pesquisa.CurrentRow at the point of use rather than
    ''' copied once, so the selected row must stay the same until the grid is refreshed near the
    ''' end. A missing current row raises an exception, which goes to the Catch block at the bottom.
    ''' </summary>
    Private Sub btn_Gerar_Nota_Fiscal_Click(sender As System.Object, e As System.EventArgs) Handles btn_Gerar_Nota_Fiscal.Click
        ' Any exception from here on lands in the Catch block, which attempts Transacao_Cancelar
        ' and then reports through Trata_Erros. Early exits before Transacao_Iniciar have nothing
        ' to roll back, so they just close the loading indicator and return.
        Try
            Dim strSql As String = ""
            Dim CodTipoDocumento As Long = 0
            Dim Regra_Obs As String = ""
            Dim rsItens As Integer
            Dim rsServicos As Integer
            ' Id_OS remembers the last staged CD_IMPORTACAO for which the order-level updates ran,
            ' so those updates happen once per distinct order. After the loop, it is also the key
            ' used to stamp the final posting number onto TBL_ORDEM_SERVICO.
            Dim Id_OS As String
            Dim rssqlaux As ADODB.Recordset

            ' A row without a numeric CD_ORDEM, such as an empty or summary row, ends the click
            ' silently before any query or message.
            If (Not IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORDEM").Value)) Then
                Exit Sub
            End If

            ' Cod_Ordem_Servico is not declared in this method, so it is state shared with the
            ' rest of the class or module. It is concatenated unquoted into nearly every SQL
            ' filter below, so it must hold the numeric order code taken from the grid.
            Cod_Ordem_Servico = dgv_Pesquisa.CurrentRow.Cells.Item("CD_ORDEM").Value

            ' The block check runs only when both the client code and the payment form are
            ' numeric; otherwise it is skipped and processing continues. A False result from
            ' Get_Cliente_Bloqueado is the case that shows the block message and stops the click.
            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value) And IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_FORMA_PAGAMENTO").Value) Then
                ' The payment form is passed along with the client so the check can depend on
                ' whether the sale is on credit, which the message refers to.
                If Not Get_Cliente_Bloqueado(Me, dgv_Pesquisa.CurrentRow.Cells.Item("CD_FORMA_PAGAMENTO").Value, dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value) Then
                    MsgBox("Ordem de Serviço Bloqueado para esse Cliente nas Vendas a Prazo!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            '-----------------------------------------------------------------------------------------------
            If X_Valida_Pendencia_Financeira_NF = True AndAlso X_Exibir_Pendecia_Financeira = True Then
                ' This check runs only when both X_Valida_Pendencia_Financeira_NF and
                ' X_Exibir_Pendecia_Financeira are set. Get_Pendencias_Cliente receives a filter
                ' for this client's receivable titles with VL_SALDO > 0, ordered by DT_VENCIMENTO.
                ' A True result means the user must either get credit authorized or the click
                ' ends.
                If Get_Pendencias_Cliente(dgv_Pesquisa.CurrentRow.Cells.Item("CD_FORMA_PAGAMENTO").Value, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value, "CD_CLIENTE = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value & " AND VL_SALDO > 0", True, True, dgv_Pesquisa.CurrentRow.Cells.Item("CD_STATUS_SITUACAO").Value) _
                    = True Then
                    '-----------------------------------------------------------------------------------------------
                    '[Autoriza Crédito]
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' frm_Chamou is set to this form's name before the authorization form is
                        ' shown. X_Autorizou_Credito is read right after the call returns, so the
                        ' authorization form must leave that flag in its final state.
                        frm_Chamou = Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = True Then
                            ' GoTo Continua is the only way past the pending-receivables block.
                            ' Answering No, or returning without authorization, falls through to
                            ' the Exit Sub that follows.
                            GoTo Continua
                        End If
                    End If
                    Exit Sub
                End If
            End If
            '-----------------------------------------------------------------------------------------------
Continua:
            ' Loading_Inicia starts the busy indicator. The validation exits below each call
            ' Loading_Fim(False) before returning, so the indicator is not left running when a
            ' check fails.
            Loading_Inicia(False)

            ' The status-bar text followed by Application.DoEvents lets the main form repaint
            ' between the long synchronous database calls. The same pairing is repeated before
            ' each step below.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            Application.DoEvents()

            ' Busca_Campo_Tabela returns one column (here X_AGRUPAMENTO from TBL_STATUS) for the
            ' given filter, and its result is handled as text. The filter uses the grid's
            ' CD_STATUS for the selected order.
            Dim Agrupamento As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_STATUS").Value, "", "")
            ' A blank result means the status has no grouping setting and processing continues.
            ' Otherwise the text is converted to Boolean by Visual Basic, and a true value stops
            ' generation because the order is marked as grouped into another posting.
            If Trim(Agrupamento) = "" Then
                '[Não faz Nada]
            ElseIf Agrupamento Then
                MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            'Verificando Forma de Faturamento
            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Faturamento."
            Application.DoEvents()

            Dim FormaFaturamento As Long
            ' FormaFaturamento comes from the current company and branch configuration and steers
            ' two later decisions. With 0, service rows are written as service lines of this
            ' invoice. With 1, Gera_Nota_Venda_Servicos is called before commit and a second
            ' posting number may be reported.
            FormaFaturamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "NR_FORMA_FATURAMENTO_ORDEM_SERVICO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            ' The tax working values are kept as strings. Each one is passed through CDbl and then
            ' Replace of comma by dot before being placed into SQL text, so a value such as 12,5
            ' reaches the database as 12.5.
            Dim Aliquota_Ir As String = 0
            Dim Cofins_Nf As String = 0
            Dim Ir_Nf As String = 0
            Dim Pis_Nf As String = 0
            Dim ST_Nf As String = 0
            Dim MVA_Nf As String = 0
            Dim Reducao_Nf As String = 0
            Dim Cofins As String = 0
            Dim Pis As String = 0
            Dim Grade As DataSet
            Dim Uf_Cliente As String
            Dim Uf_Empresa As String

            ' The client's state (DS_UF) is compared with the company's state shown in the main
            ' status bar. Equal states select the CD_CME_DUF/DS_CME_DUF columns, and different
            ' states select CD_CME_FUF/DS_CME_FUF. Uf_Cliente is also passed to
            ' Get_Grade_Tributaria.
            Uf_Cliente = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value, "", "")
            Uf_Empresa = frm_Principal.st_UF.Text

            Dim Cd_Cme_nf As String = ""
            Dim Ds_Cme_nf As String = ""
            ' Lancar_Itens becomes True whenever product or raw-material rows are staged. Service
            ' rows never set it. It later chooses the default series: CD_SERIE_PADRAO_NF when
            ' goods were staged, CD_SERIE_PADRAO_NFS for a services-only order.
            Dim Lancar_Itens As Boolean = False

            'Verificando Vinculo da Ordem de Serviço com outra Nota Fiscal
            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."
            Application.DoEvents()
            Dim CodLancamentoNF As String

            ' A numeric CD_LANCAMENTO already linked to this order in TBL_NOTAS_FATURAMENTO means
            ' it was invoiced before. The click stops before anything is staged, so the same order
            ' is not invoiced twice.
            CodLancamentoNF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORDEM_SERVICO = " & Cod_Ordem_Servico, "", "")
            If IsNumeric(CodLancamentoNF) Then
                MsgBox("Ordem de Serviço já Faturada no Lançamento de Venda Nr: " & CodLancamentoNF, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If


            'Verificando se existe Cupom Vinculado
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Vinculado."
            Application.DoEvents()
            Dim NrCupomFiscal As String

            ' The same duplicate check against the point-of-sale table: an order whose code
            ' appears as CD_DAV_OS with a numeric coupon number was already billed at the cash
            ' register.
            NrCupomFiscal = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & Cod_Ordem_Servico, "", "")
            If IsNumeric(NrCupomFiscal) Then
                MsgBox("Ordem de Serviço já Faturada no Frente de Caixa-PDV" & vbNewLine & "Cupom Nr.: " & NrCupomFiscal, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter does not start invoice
            ' generation by accident.
            If MsgBox("Confirma Gerar Nota Fiscal da Ordem de Serviço Nr: " & Cod_Ordem_Servico & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's staging rows are deleted. Every later staging query filters on
            ' CD_USUARIO = Codigo_Usuario, so rows left over from an earlier or aborted run by the
            ' same user would otherwise be invoiced again. Other users' rows are untouched.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            ' CodTipoDocumento stays 0 unless the order has a numeric attendance type. In that
            ' case NR_FORMA_EXPORTACAO_FATURAMENTO of that type decides which of the order's
            ' sources are staged below.
            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_TIPO_ATENDIMENTO").Value) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Exportação Orçamento."
                Application.DoEvents()
                CodTipoDocumento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "NR_FORMA_EXPORTACAO_FATURAMENTO", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_TIPO_ATENDIMENTO").Value, "", "")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Vendedor."
            Application.DoEvents()

            ' The export form maps to the staged sources: 0 stages items and services; 1 stages
            ' items and raw materials; 2 stages items only; 3 stages services only; 4 stages raw
            ' materials only; 5 stages items, services and raw materials. Any other value stages
            ' nothing, and the empty-staging check below then stops with a message.
            Select Case CodTipoDocumento
                Case = 0
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                    Application.DoEvents()
                    'Origem Itens
                    If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                        If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                            ' Insert-select from the order item view. CD_LANCAMENTO temporarily
                            ' holds the order number, CD_IMPORTACAO receives CD_ORDEM, and
                            ' CD_USUARIO tags the rows as this user's. With X_Tecnico_Vendedor
                            ' set, the seller is ISNULL(CD_TECNICO, grid vendor). For example,
                            ' with grid vendor 7, a row with technician 12 gets 12 and a row
                            ' without a technician gets 7.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        Else
                            ' Without a numeric grid vendor, CD_VENDEDOR is left out of the column
                            ' list entirely rather than written as a value. The rest of the copy
                            ' matches the branch above.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------
                    'Origem Serviços
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                    Application.DoEvents()
                    ' Services are staged with the service code in CD_MATERIAL, DS_SERVICO in
                    ' DS_MATERIAL, a fixed 'UN' unit and X_SERVICO = 1. That flag later sends the
                    ' row to TBL_NOTAS_FATURAMENTO_SERVICOS instead of the item table. Service
                    ' staging does not change Lancar_Itens.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ' The same vendor rule as for items applies: the technician overrides
                            ' the grid vendor only when X_Tecnico_Vendedor is set and the row has
                            ' a CD_TECNICO.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  'UN',        1        , DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        End If
                    Else
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  'UN',        1        , DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------
                Case = 1
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                    Application.DoEvents()
                    ' Export form 1 copies the same item columns as form 0, testing the vendor
                    ' before the row count. The order of the two tests does not change which rows
                    ' are inserted.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    Else
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------
                    'Origem Itens Matéria Prima
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                    Application.DoEvents()
                    ' Raw materials are copied without discount, commission or IPI columns, so
                    ' those staging columns are not filled for these rows. They still set
                    ' Lancar_Itens, because they are billed as goods.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    ElseIf Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                            "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                            "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                            "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        Lancar_Itens = True
                    End If

                Case = 2
                    'Origem Itens
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                    Application.DoEvents()
                    ' Export form 2 lists DS_OBS before the promotion columns in both the insert
                    ' list and the select list. The positions still match one to one.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    Else
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------
                Case = 3
                    'Origem Serviços
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                    Application.DoEvents()
                    ' Export form 3 stages only the services, with the same column mapping and
                    ' X_SERVICO = 1 as in form 0.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  'UN',        1        , DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        End If
                    Else
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  'UN',        1        , DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------
                Case = 4
                    'Origem Itens Matéria Prima
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                    Application.DoEvents()
                    ' Export form 4 stages only raw materials, with the same reduced column set as
                    ' in form 1.
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    ElseIf Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                            "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                            "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                            "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        Lancar_Itens = True
                    End If
                Case = 5
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                    Application.DoEvents()
                    'Origem Itens
                    If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If

                        '------------------------------------------------------------------------------------------------
                        'Origem Serviços
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                        Application.DoEvents()
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  'UN',        1        , DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        End If
                        '------------------------------------------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                        Application.DoEvents()
                        'Origem Itens Matéria Prima
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR,                                                                                                                                                                    NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor = True, "ISNULL(CD_TECNICO, " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ")", dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    Else
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If

                        '------------------------------------------------------------------------------------------------
                        'Origem Serviços
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                        Application.DoEvents()
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  'UN',        1        , DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                        End If
                        '------------------------------------------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                        Application.DoEvents()
                        'Origem Itens Matéria Prima
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & Cod_Ordem_Servico) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS)" & _
                                        "SELECT                                " & Cod_Ordem_Servico & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM,      X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS " & _
                                        "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                                        "WHERE CD_ORDEM = " & Cod_Ordem_Servico)
                            Lancar_Itens = True
                        End If
                    End If
            End Select

            '------------------------------------------------------------------------------------------------

            Call Atualizar_Aliquota_ISS_Importacao_Dados(dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value)

            ' By this point the ISS rate update for the client has run over the staging rows. An
            ' empty staging set means the chosen export form matched none of the order's sources.
            ' For example, form 3 on an order that has only items stages nothing and stops here.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine & _
                       "Nota Fiscal não pode ser Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            'Série Padrão NF-e
            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()
            Dim SerieNfe As String = ""

            ' The default series is read from the company and branch configuration for service
            ' orders, choosing the goods or the services column according to Lancar_Itens.
            If Lancar_Itens = True Then
                SerieNfe = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            Else
                SerieNfe = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            End If

            ' The series is concatenated unquoted into the header insert, so a missing or
            ' non-numeric value stops generation here with a pointer to the configuration screen.
            If Not IsNumeric(SerieNfe) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine & _
                       "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbNewLine & _
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()
            ' The branch flag is converted to Boolean. When it is set, DtSaida is the server date
            ' formatted as yyMMdd and HrSaida is Busca_DataHora_Servidor(3). Otherwise both stay
            ' blank, and the header insert writes NULL for DT_SAIDA and HR_SAIDA.
            Dim Atualiza_Data_Saida_Nf As Boolean = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            Dim DtSaida As String = ""
            Dim HrSaida As String = ""
            If Atualiza_Data_Saida_Nf Then
                DtSaida = Format(Busca_DataHora_Servidor(1), "yyMMdd")
                HrSaida = Busca_DataHora_Servidor(3)
            End If

            ' Ajusta_NrItens is called after staging is complete and before the transaction
            ' begins.
            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' The client's substitute-tax state registration for this company and branch is
            ' fetched before the transaction. A DBNull result is written as NULL in the header;
            ' any other value is quoted with embedded quotes doubled.
            Dim Ds_Ie_St As Object = Get_IE_ST_Entidade(CInt(dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value), CType(Codigo_Empresa, Integer), CType(Codigo_Filial, Integer), Me)

            ' Everything from here to Transacao_Finalizar runs inside the transaction. The failure
            ' paths below call Transacao_Cancelar before leaving.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' Get_Dados_Padrao_Cliente is called right before the header insert.
            ' Cd_Transportador_Redespacho, used in that insert, is not declared in this method; a
            ' non-numeric value is written as NULL.
            Call Get_Dados_Padrao_Cliente()
            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value) Then
                ' The header is inserted with CD_STATUS 1 and CD_FRETE 1. DT_EMISSAO is today's
                ' date from CONVERT style 112, e.g. 20240315 for 15 March 2024; taking 10
                ' characters of the 8-character result keeps it whole. DS_OBS is the grid note
                ' with quotes doubled plus " - Ordem de Serviço Nr. ", and the order number is
                ' appended later.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,                                                CD_STATUS,    CD_ORDEM_SERVICO,          CD_CARTEIRA,                                                   CD_FORMA_PAGAMENTO,                                               CD_FRETE,    CD_VENDEDOR,                                                   CD_USUARIO,             CD_USUARIOAT,           DT_SAIDA,                                                        HR_SAIDA,                                                        CD_SERIE_NF,      DT_EMISSAO,                                         DT_CADASTRO, VL_FRETE,                                                                        DT_ATUALIZACAO, CD_TABELA_PRECO,                                                                                                                                      NR_IE_ST,                                                           DS_OBS,                                                                            CD_TRANSPORTADOR_REDESPACHO)" & _
                                    "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value & ",  1,        " & Cod_Ordem_Servico & ", " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CARTEIRA").Value & ", " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_FORMA_PAGAMENTO").Value & ", 1,       " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_VENDEDOR").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & IIf(Trim(DtSaida) <> "", "'" & DtSaida & "'", "NULL") & ", " & IIf(Trim(HrSaida) <> "", "'" & HrSaida & "'", "NULL") & ", " & SerieNfe & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE()," & Replace(CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("VL_FRETE").Value), ",", ".") & ",GETDATE(),  " & IIf(IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_TABELA_PRECO").Value), dgv_Pesquisa.CurrentRow.Cells.Item("CD_TABELA_PRECO").Value, "NULL") & ", " & IIf(IsDBNull(Ds_Ie_St) = True, "NULL", "'" & Replace(Ds_Ie_St & "", "'", "''") & "'") & "     ,'" & Replace(dgv_Pesquisa.CurrentRow.Cells.Item("DS_OBS").Value & "", "'", "''") & " - Ordem de Serviço Nr. ', " & IIf(IsNumeric(Cd_Transportador_Redespacho), Cd_Transportador_Redespacho, "NULL") & ")")
            Else
                ' Identical to the previous header insert except that CD_VENDEDOR is omitted when
                ' the grid has no numeric vendor.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,                                                CD_STATUS,    CD_ORDEM_SERVICO,          CD_CARTEIRA,                                                   CD_FORMA_PAGAMENTO,                                               CD_FRETE,    CD_USUARIO,             CD_USUARIOAT,           DT_SAIDA,                                                        HR_SAIDA,                                                        CD_SERIE_NF,      DT_EMISSAO,                                         DT_CADASTRO, VL_FRETE,                                                                        DT_ATUALIZACAO, CD_TABELA_PRECO,                                                                                                                                      NR_IE_ST,                                                           DS_OBS,                                                                            CD_TRANSPORTADOR_REDESPACHO)" & _
                                    "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value & ",  1,        " & Cod_Ordem_Servico & ", " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CARTEIRA").Value & ", " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_FORMA_PAGAMENTO").Value & ", 1,       " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & IIf(Trim(DtSaida) <> "", "'" & DtSaida & "'", "NULL") & ", " & IIf(Trim(HrSaida) <> "", "'" & HrSaida & "'", "NULL") & ", " & SerieNfe & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE()," & Replace(CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("VL_FRETE").Value), ",", ".") & ",GETDATE(),  " & IIf(IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_TABELA_PRECO").Value), dgv_Pesquisa.CurrentRow.Cells.Item("CD_TABELA_PRECO").Value, "NULL") & ", " & IIf(IsDBNull(Ds_Ie_St) = True, "NULL", "'" & Replace(Ds_Ie_St & "", "'", "''") & "'") & "     ,'" & Replace(dgv_Pesquisa.CurrentRow.Cells.Item("DS_OBS").Value & "", "'", "''") & " - Ordem de Serviço Nr. ', " & IIf(IsNumeric(Cd_Transportador_Redespacho), Cd_Transportador_Redespacho, "NULL") & ")")
            End If

            ' Busca_Identity returns the key just generated for TBL_NOTAS_FATURAMENTO. It is
            ' called right after the insert, on the same connection, so that this posting's number
            ' is captured. Every later statement is keyed on it.
            Dim NrLancamento As String = Busca_Identity("TBL_NOTAS_FATURAMENTO")


            ' GravarMD5 is recorded for the header now and again after the loop, because the
            ' freight, discount and note updates change the same row.
            GravarMD5(String.Format("CD_LANCAMENTO = {0}", NrLancamento), "TBL_NOTAS_FATURAMENTO", "")

            Id_OS = ""

            '-----------------------------------------------------------------------------------------------------------------
            If IsNumeric(NrLancamento) Then
                ' The financial discount adjustment is applied to the new posting for this client,
                ' controlled by X_Deduzir_Desconto_Financeiro.
                Atualiza_Desconto_Financeiro(Me, X_Deduzir_Desconto_Financeiro, dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value, NrLancamento)

                ' rssqlaux serves the per-product register lookups inside the loop and is reopened
                ' for each one. Client-side cursors are used so ADO reports a real RecordCount.
                Dim rsListar As New ADODB.Recordset
                rssqlaux = New ADODB.Recordset
                With rssqlaux
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' rs and rsListar refer to the same Recordset object. Fields read through either
                ' name therefore come from the same current row.
                Dim rs As ADODB.Recordset = rsListar
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Ordering by CD_IMPORTACAO keeps the rows of each order together. The order-level
                ' update block at the end of the loop relies on this, because it runs only when
                ' CD_IMPORTACAO differs from the previous row's. ISNULL makes DS_OBS an empty
                ' string, so the IndexOf test on it cannot meet NULL.
                strSql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, " &
                         "ISNULL(DS_OBS, '') AS DS_OBS " &
                         "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                         "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                         "ORDER BY CD_IMPORTACAO"

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rsListar, strSql)
                strSql = String.Empty

                ' When no staged rows come back, no item or service line is written and the header
                ' keeps its inserted values. The recordset is still closed below.
                If rs.RecordCount > 0 Then
                    rsItens = 1
                    rsServicos = 1

                    rs.MoveFirst()
                    Do While Not rs.EOF
                        ' For a product row, the nature of operation (CME) is taken first from the
                        ' staging row itself, matched by material, order, item and user. Only when
                        ' that is not numeric does it fall back to the product register.
                        If rsListar.Fields("X_SERVICO").Value = False Then
                            Cd_Cme_nf = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rsListar.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rs.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                            Ds_Cme_nf = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rsListar.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rs.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                            If Not IsNumeric(Cd_Cme_nf) Then

                                With rssqlaux
                                    ' rssqlaux is closed if still open (State 1) before being
                                    ' reused with the next product's query.
                                    If .State = 1 Then .Close()

                                    strSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                             "FROM DBO.SEL_MATERIAIS " &
                                             "WHERE (CD_MATERIAL = " & rsListar.Fields("CD_MATERIAL").Value & ")"

                                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rssqlaux, strSql)
                                    strSql = String.Empty

                                    ' Same-state sale: with client and company both in the same
                                    ' state, the DUF code and description are used; otherwise the
                                    ' FUF pair is used. A NULL register value becomes an empty
                                    ' string, which the numeric test below treats as missing.
                                    If Uf_Cliente = Uf_Empresa Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            Cd_Cme_nf = .Fields("CD_CME_DUF").Value
                                        Else
                                            Cd_Cme_nf = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                            Ds_Cme_nf = .Fields("DS_CME_DUF").Value
                                        Else
                                            Ds_Cme_nf = ""
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            Cd_Cme_nf = .Fields("CD_CME_FUF").Value
                                        Else
                                            Cd_Cme_nf = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                            Ds_Cme_nf = .Fields("DS_CME_FUF").Value
                                        Else
                                            Ds_Cme_nf = ""
                                        End If
                                    End If
                                    .Close()
                                End With
                            End If

                            ' A product without a numeric CME cannot be invoiced. The transaction
                            ' is cancelled, the product is named in the message, the recordset is
                            ' closed and the click ends.
                            If Not IsNumeric(Cd_Cme_nf) Then
                                Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & rs.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & _
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                rs.Close()
                                rsListar = Nothing
                                Loading_Fim(False)
                                Exit Sub
                            End If
                            '--------------------------------------------------
                        End If

                        ' Service rows go through the same CME lookup, staging row first and then
                        ' the register, but only when FormaFaturamento is 0. With any other value,
                        ' service rows are neither looked up nor written in this loop.
                        If FormaFaturamento = 0 And rsListar.Fields("X_SERVICO").Value = True Then
                            Cd_Cme_nf = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rsListar.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rs.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            Ds_Cme_nf = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rsListar.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rs.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            If Not IsNumeric(Cd_Cme_nf) Then
                                With rssqlaux
                                    If .State = 1 Then .Close()

                                    strSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                             "FROM DBO.SEL_MATERIAIS " &
                                             "WHERE (CD_MATERIAL = " & rsListar.Fields("CD_MATERIAL").Value & ")"

                                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rssqlaux, strSql)
                                    strSql = String.Empty

                                    If Uf_Cliente = Uf_Empresa Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            Cd_Cme_nf = .Fields("CD_CME_DUF").Value
                                        Else
                                            Cd_Cme_nf = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                            Ds_Cme_nf = .Fields("DS_CME_DUF").Value
                                        Else
                                            Ds_Cme_nf = ""
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            Cd_Cme_nf = .Fields("CD_CME_FUF").Value
                                        Else
                                            Cd_Cme_nf = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                            Ds_Cme_nf = .Fields("DS_CME_FUF").Value
                                        Else
                                            Ds_Cme_nf = ""
                                        End If
                                    End If
                                    .Close()
                                End With
                            End If
                            ' A service without a numeric CME likewise cancels the transaction and
                            ' ends the click. The message names the service through DS_MATERIAL,
                            ' where staging stored DS_SERVICO.
                            If Not IsNumeric(Cd_Cme_nf) Then
                                Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Serviço: " & rs.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & _
                                       "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                rs.Close()
                                rsListar = Nothing
                                Loading_Fim(False)
                                Exit Sub
                            End If
                        End If

                        ' For rows linked to an order, the starting ICMS rate is the staging row's
                        ' AL_ICMS; otherwise it is 0. Pis_Nf, Cofins_Nf and Ir_Nf are 0 in both
                        ' branches, and they are the values later written to the service line's
                        ' AL_IRRF, AL_INSS and AL_CSLL.
                        If IsNumeric(rs.Fields("CD_IMPORTACAO").Value) Then
                            Aliquota_Ir = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rs.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            Cofins_Nf = "0,00"
                            Pis_Nf = "0,00"
                            Ir_Nf = "0,00"
                        Else
                            Aliquota_Ir = "0,00"
                            Cofins_Nf = "0,00"
                            Pis_Nf = "0,00"
                            Ir_Nf = "0,00"
                        End If

                        ' Pis, Cofins, ST, MVA and the reduction are reset for every row. The grade
                        ' below only overwrites Pis and Cofins when its rate is above zero, sets ST
                        ' and MVA only when it has a row, and Validar_Reducao keeps the value passed
                        ' in for a product it does not find, so without the reset one product's
                        ' rates would carry over to the next.
                        Cofins = "0"
                        Pis = "0"
                        ST_Nf = "0"
                        MVA_Nf = "0"
                        Reducao_Nf = "0"
                        If rsListar.Fields("X_SERVICO").Value = False Then
                            '*************************************************************************************************************************************************
                            'TABELAS DE ENQUADRAMENTO DO PRODUTO NFX
                            'CARREGAMENTO CST ORIGEM X DESTINO, MERCADORIA COM OU SEM ST, PRIORIZANDO AS ALIQUOTAS DA GRADE TRIBUTARIA, PIS/COFINS, REDUCAO E ST
                            '*************************************************************************************************************************************************
                            Grade = Get_Grade_Tributaria(Me, "", dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value, rsListar.Fields("CD_MATERIAL").Value, Uf_Cliente, False, 0, 0)

                            ' With a tax grade row, the grade's CME (when numeric) replaces the
                            ' one found earlier, and ICMS, ST and MVA are taken from the grade.
                            ' PIS and COFINS are taken only when above zero. Reduction comes from
                            ' the grade when above zero, else from Validar_Reducao with the
                            ' current value. Without a grade row, the ICMS rate and reduction both
                            ' go through the product's Valida_Aliquota_ICMS and Validar_Reducao.
                            If Grade.Tables.Count > 0 Then

                                If Grade.Tables(0).Rows.Count > 0 Then

                                    If IsNumeric(Grade.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) Then
                                        Cd_Cme_nf = Grade.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                                        Ds_Cme_nf = Grade.Tables(0).Rows(0)("DS_CME_SAIDA").ToString
                                    End If
                                    ' For example, a grade reduction of 0 falls through to
                                    ' Validar_Reducao(material, "0"), while 33,33 is used
                                    ' directly.
                                    If CDbl(Grade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                        Reducao_Nf = Grade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
                                        Reducao_Nf = Validar_Reducao(Me, rs.Fields("CD_MATERIAL").Value, Reducao_Nf)
                                    End If

                                    MVA_Nf = Grade.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    Aliquota_Ir = Grade.Tables(0).Rows(0)("AL_ICMS").ToString
                                    ST_Nf = Grade.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString
                                    If CDbl(Grade.Tables(0).Rows(0)("AL_PIS").ToString) > 0 Then
                                        Pis = Grade.Tables(0).Rows(0)("AL_PIS").ToString
                                    End If
                                    If CDbl(Grade.Tables(0).Rows(0)("AL_COFINS").ToString) > 0 Then
                                        Cofins = Grade.Tables(0).Rows(0)("AL_COFINS").ToString
                                    End If

                                Else

                                    Aliquota_Ir = Valida_Aliquota_ICMS(rs.Fields("CD_MATERIAL").Value, Aliquota_Ir)
                                    Reducao_Nf = Validar_Reducao(Me, rs.Fields("CD_MATERIAL").Value, Reducao_Nf)

                                End If

                            Else

                                Aliquota_Ir = Valida_Aliquota_ICMS(rs.Fields("CD_MATERIAL").Value, Aliquota_Ir)
                                Reducao_Nf = Validar_Reducao(Me, rs.Fields("CD_MATERIAL").Value, Reducao_Nf)


                            End If
                        End If

                        ' Product and raw-material rows become invoice item lines. Service rows
                        ' are handled in the ElseIf branch further down.
                        If rsListar.Fields("X_SERVICO").Value = False Then

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações da Ordem de Serviço."
                            Application.DoEvents()

                            ' The configuration flag is read for each row. When it is true, the
                            ' staged DS_OBS is copied into DS_INFO_ADICIONAL_NFE; when it is
                            ' false, that column is left out. This is the only difference between
                            ' the two inserts.
                            If CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "X_IMPORTAR_OBS_ITEM_OS_PARA_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")) Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()
                                ' The item line is numbered by rsItens, not by the staged CD_ITEM,
                                ' while the source row is selected by CD_USUARIO and the staged
                                ' CD_ITEM. Every staged row of this user with that CD_ITEM is
                                ' copied. The computed CME and tax rates are inserted as literals
                                ' with dot decimals.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO,          CD_ITEM,     CD_VENDEDOR, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,     AL_ICMS,                                          AL_PIS,                                   AL_COFINS,                               Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" & _
                                        "SELECT                                   " & NrLancamento & ", " & rsItens & ", CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Cme_nf & ", '" & Replace(Ds_Cme_nf, "'", "''") & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(Aliquota_Ir), ",", ".") & ", " & Replace(CDbl(Pis), ",", ".") & " , " & Replace(CDbl(Cofins), ",", ".") & " , " & Replace(CDbl(ST_Nf), ",", ".") & ", " & Replace(CDbl(MVA_Nf), ",", ".") & ", " & Replace(CDbl(Reducao_Nf), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO,      PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS,                GETDATE() " & _
                                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                        "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value)
                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO,          CD_ITEM,     CD_VENDEDOR, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,     AL_ICMS,                                               AL_PIS,                              AL_COFINS,                             Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DT_ATUALIZACAO)" & _
                                        "SELECT                                   " & NrLancamento & ", " & rsItens & ", CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Cme_nf & ", '" & Replace(Ds_Cme_nf, "'", "''") & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(Aliquota_Ir), ",", ".") & ", " & Replace(CDbl(Pis), ",", ".") & " , " & Replace(CDbl(Cofins), ",", ".") & " , " & Replace(CDbl(ST_Nf), ",", ".") & ", " & Replace(CDbl(MVA_Nf), ",", ".") & "," & Replace(CDbl(Reducao_Nf), ",", ".") & ", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO,      PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, GETDATE() " & _
                                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                        "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value)
                            End If

                            ' The MD5 record is keyed by the new posting and the invoice item
                            ' number, matching the CD_ITEM just written.
                            GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", NrLancamento, rsItens), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                            '------------------------------------------------------------------------------------------------------
                            '[Grava Número de Série - Itens]
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & rsItens & "."
                            Application.DoEvents()
                            ' Serial numbers are copied from the order where CD_ITEM_ORDEM equals
                            ' the invoice item counter rsItens. They therefore attach to the nth
                            ' invoice item line, not to the staged CD_ITEM. The order quantity is
                            ' stored as the sale quantity, and no row is inserted when none match.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE (CD_LANCAMENTO,      CD_ITEM,     CD_ITEM_NF,      CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_VENDA)" & _
                                                "SELECT                                                 " & NrLancamento & ", CD_ITEM, " & rsItens & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM " & _
                                                "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE " & _
                                                "WHERE CD_ORDEM = " & Cod_Ordem_Servico & " AND CD_ITEM_ORDEM = " & rsItens)

                            'REGRAS DE OBSERVAÇÕES ICMS-ST, FCP-ST, DIFAL E  FCP-DIFAL.
                            If X_Regra_OBS_Gerar_NF = True Then

                                ' When X_Regra_OBS_Gerar_NF is set, the note built by
                                ' Get_Regra_OBS_NF_Item for this line is applied. It is skipped
                                ' when blank or already contained in the staged note.
                                Regra_Obs = Get_Regra_OBS_NF_Item(NrLancamento, rsItens, "", 1)

                                If Trim(Regra_Obs) <> "" Then

                                    If rsListar.Fields("DS_OBS").Value.ToString.IndexOf(Regra_Obs) < 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                        Application.DoEvents()
                                        ' The CASE sets the note when DS_INFO_ADICIONAL_NFE is
                                        ' NULL; otherwise it appends a space and the rule text.
                                        ' The item's MD5 is then recorded again because the row
                                        ' changed.
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = CASE WHEN DS_INFO_ADICIONAL_NFE IS NULL THEN '" & Replace(Regra_Obs, "'", "''") & "' ELSE DS_INFO_ADICIONAL_NFE + ' " & Replace(Regra_Obs, "'", "''") & "' END WHERE CD_LANCAMENTO = " & NrLancamento & " AND CD_ITEM = " & rsItens)

                                        GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", NrLancamento, rsItens), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                    End If
                                End If

                            End If

                            'Lei da Transparência
                            Call Lei_Transparencia_Itens(Me, "", NrLancamento, rsItens)

                            ' rsItens advances only after a product line has been written together
                            ' with its serials, rule note and transparency data, so the next
                            ' product gets the next number.
                            rsItens = rsItens + 1

                        ElseIf FormaFaturamento = 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                            Application.DoEvents()
                            ' A service line is numbered by rsServicos, with VL_BASE_ISS equal to
                            ' VL_TOTAL and AL_ISS from staging. The CME comes from the lookup
                            ' above. The CD_MATERIAL staging column supplies CD_SERVICO, and
                            ' DS_OBS supplies DS_INFO_ADICIONAL_NFE.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO,          CD_ITEM,             CD_VENDEDOR, CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" & _
                                       "SELECT                                      " & NrLancamento & ", " & rsServicos & ", CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Cme_nf & ", '" & Replace(Ds_Cme_nf, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, PR_DESCONTO,      VL_DESCONTO,      VL_TOTAL,    AL_ISS, " & Replace(CDbl(Pis_Nf), ",", ".") & ", " & Replace(CDbl(Cofins_Nf), ",", ".") & ", " & Replace(CDbl(Ir_Nf), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE() " & _
                                       "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                       "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rsListar.Fields("CD_ITEM").Value & "")

                            '------------------------------------------------------------------------------

                            Call Lei_Transparencia_Servicos(Me, "", NrLancamento, rsServicos)

                            ' rsServicos advances independently of rsItens, so the service and
                            ' item line numbers each start at 1.
                            rsServicos = rsServicos + 1
                        End If

                        ' The first row of each CD_IMPORTACAO value triggers the order-level
                        ' updates, which include setting that order's CD_STATUS to 2 and recording
                        ' its MD5. For example, rows 123, 123, 123 trigger them once.
                        If IsNumeric(rs.Fields("CD_IMPORTACAO").Value) Then
                            If Id_OS <> rs.Fields("CD_IMPORTACAO").Value.ToString Then
                                Id_OS = rs.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Id_OS)

                                GravarMD5(String.Format("CD_ORDEM = {0}", Id_OS), "TBL_ORDEM_SERVICO", "")

                                ' Freight and header discount are taken from the grid row and
                                ' written only when above zero. Freight was already set by the
                                ' header insert, so that update rewrites the same value.
                                If CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("VL_FRETE").Value) > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Frete."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = " & Replace(CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("VL_FRETE").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & NrLancamento)
                                End If

                                If CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("VL_DESCONTO_CABECALHO").Value) > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO =  " & Replace(CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("VL_DESCONTO_CABECALHO").Value), ",", ".") & " WHERE CD_LANCAMENTO = " & NrLancamento)
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' The order number is appended to the header note, so it reads
                                ' like "... - Ordem de Serviço Nr.  123 " with spaces on both
                                ' sides of the number.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Id_OS & " ' WHERE CD_LANCAMENTO = " & NrLancamento)

                            End If

                        End If
                        Application.DoEvents()
                        rs.MoveNext()
                    Loop
                    ' The header MD5 is recorded after the loop, because the freight, discount and
                    ' note updates above modified the header.
                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", NrLancamento), "TBL_NOTAS_FATURAMENTO", "")

                End If

                ' The recordset is closed and all three references are released. rssqlaux is
                ' created again below for the quote lookups.
                rs.Close()
                rsListar = Nothing
                rssqlaux = Nothing
                rs = Nothing
            End If


            '-----------------------------------------------------------------------------
            '[Muda Status do Orçamento Vinculado]
            Dim rs1 As New ADODB.Recordset

            ' Linked quotes are found in two ways: quotes that point to this order through
            ' TBL_ORCAMENTOS.CD_ORDEM_SERVICO, and the quote that the order itself points to
            ' through TBL_ORDEM_SERVICO.CD_ORCAMENTO. Each one found has CD_STATUS set to 2 and
            ' its MD5 recorded.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
            Application.DoEvents()

            ' rssqlaux and rs1 are the same object. Abrir_RecordSet opens rs1, and the results are
            ' read through rssqlaux.
            rssqlaux = rs1
            With rssqlaux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            strSql = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORDEM_SERVICO = " & Cod_Ordem_Servico & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs1, strSql)
            strSql = String.Empty

            If rssqlaux.RecordCount > 0 Then
                Do While Not rssqlaux.EOF
                    If IsNumeric(rssqlaux.Fields("CD_ORDEM_SERVICO").Value) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & rssqlaux.Fields("CD_ORCAMENTO").Value & "] Vinculado."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & rssqlaux.Fields("CD_ORCAMENTO").Value)

                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", rs1.Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")
                    End If
                    rssqlaux.MoveNext()
                Loop
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
            Application.DoEvents()

            ' The shared recordset is closed before the second query reopens it. A quote found by
            ' both queries is updated twice with the same status.
            If (rssqlaux.State = 1) Then rssqlaux.Close()
            strSql = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = " & Cod_Ordem_Servico & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs1, strSql)
            strSql = String.Empty

            If rssqlaux.RecordCount > 0 Then
                If IsNumeric(rssqlaux.Fields("CD_ORCAMENTO").Value) Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & rssqlaux.Fields("CD_ORCAMENTO").Value & "] Vinculado."
                    Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & rssqlaux.Fields("CD_ORCAMENTO").Value)

                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", rs1.Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")
                End If
            End If

            rssqlaux.Close()
            rs1 = Nothing
            rssqlaux = Nothing
            '-----------------------------------------------------------------------------

            If Not Calcula_Estoque_OS(Cod_Ordem_Servico, Me, False, X_Valida_Estoque_Materia_Prima) Then
                ' Calcula_Estoque_OS runs inside the transaction, with the raw-material validation
                ' flag passed along. A False result cancels the transaction and ends the click.
                Transacao_Cancelar(Me)
                Exit Sub
            End If

            Dim str_Msg As String = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"
            ' With FormaFaturamento 1, Gera_Nota_Venda_Servicos is called before commit; a False
            ' result cancels everything. Codigo_Pesquisado is read after it returns, and a value
            ' above 0 is reported as a second posting number.
            If FormaFaturamento = 1 Then
                If Not Gera_Nota_Venda_Servicos() Then
                    Transacao_Cancelar(Me)
                    Loading_Fim(False)
                    Exit Sub
                Else
                    If Not Transacao_Finalizar(Me) Then Exit Sub
                    'VERIFICAR SE EXISTE ITENS
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Itens Lançamento NF Nr.: " & NrLancamento & "."
                    Application.DoEvents()
                    ' After commit, a header with no item lines (a services-only order) is
                    ' deleted, and NrLancamento is replaced by Codigo_Pesquisado when that is
                    ' above 0. For example, empty header 500 with services posting 501 reports and
                    ' continues with 501. When items exist, the message lists both, as in "500 e
                    ' 501".
                    If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & NrLancamento) <= 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento NF Nr.: " & NrLancamento & "."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & NrLancamento)

                        If Codigo_Pesquisado > 0 Then
                            str_Msg = str_Msg & vbNewLine & "Código de Lançamento Número: " & Codigo_Pesquisado
                            NrLancamento = Codigo_Pesquisado
                        End If
                    Else
                        If Codigo_Pesquisado > 0 Then
                            str_Msg = str_Msg & vbNewLine & "Códigos de Lançamento Números: " & NrLancamento & " e " & Codigo_Pesquisado
                        Else
                            str_Msg = str_Msg & vbNewLine & "Código de Lançamento Número: " & NrLancamento
                        End If
                    End If
                End If
            Else
                ' Any other FormaFaturamento commits directly and reports the single posting
                ' number.
                If Not Transacao_Finalizar(Me) Then Exit Sub
                str_Msg = str_Msg & vbNewLine & "Código de Lançamento Número: " & NrLancamento
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()
            ' Cost allocation and totals run after the commit, once for NrLancamento and, when a
            ' services invoice was made (FormaFaturamento 1), once for Codigo_Pesquisado.
            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & NrLancamento)

            ' The totals procedure runs after the cost-allocation procedure for the same posting.
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & NrLancamento)

            If FormaFaturamento = 1 Then
                ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)

                ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
            End If

            ' The loading indicator ends before the final order update and the success message.
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Código da NF na Ordem de Serviço."
            Application.DoEvents()

            ' Id_OS is the last order seen in the loop. The order is stamped with the final
            ' NrLancamento, which may already have been replaced by Codigo_Pesquisado above, and
            ' its MD5 is recorded again.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_LANCAMENTO_NF = " & NrLancamento & " WHERE (CD_ORDEM = " & Id_OS & ")")

            GravarMD5(String.Format("CD_ORDEM = {0}", Id_OS), "TBL_ORDEM_SERVICO", "")

            MsgBox(str_Msg, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado is set to the final posting number, converted from text. A value
            ' above 0 then opens the invoice screen through Get_Tela_Padrao(2) with frm_Nome set
            ' to "CHAMOU_CADASTRO".
            Codigo_Pesquisado = NrLancamento

            NrLancamento = String.Empty
            Id_OS = String.Empty
            ' Pesquisar is called only after every grid value this method needs has been read, so
            ' a change of the current row cannot affect the posting.
            Call Pesquisar()

            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                ' Any live instance of frm_Notas_Faturamento is disposed before Get_Tela_Padrao(2)
                ' is called.
                If Not frm_Notas_Faturamento.IsDisposed Then frm_Notas_Faturamento.Dispose()
                Get_Tela_Padrao(2)
            End If

        Catch ex As Exception
            ' Transacao_Cancelar sits in its own Try with an empty Catch, so a failure while
            ' cancelling (for example, when no transaction was open yet) does not replace the
            ' original error passed to Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            ' The error report combines the exception message with this method's name as the event
            ' label, and gives this form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
