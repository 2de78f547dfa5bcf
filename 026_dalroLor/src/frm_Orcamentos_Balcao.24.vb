' Turns the quote shown on the form into a services order (pedido), and copies the quote's payment
' entries to the orders it produced. Gera_Pedidos_Servicos copies the quote header from
' SEL_ORCAMENTOS into TBL_PEDIDOS. It then adds one service item per service row that the current
' user staged in TMP_IMPORTAR_LANCAMENTOS, choosing the stock nature by comparing the client's UF
' with the branch's UF, and marks the staged service orders with status 2. It leaves the new
' order's code in the shared Codigo_Pesquisado (0 when there were no services), and
' CopiarPagamentosPedidoGerado reads that value to decide whether payments go to one order or two.
' The remaining functions are single-value lookups that fall back to a default.
Imports System.Data.SqlClient
Imports System.Linq
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.IntegracaoDeskManager

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub CopiarPagamentosPedidoGerado(ByVal codigoNota As Integer)
        ' The payment service is bound to the receivable payments of the quote whose code is in
        ' txt_Codigo; CInt throws if that box is not numeric.
        Dim pagamentoNovoServico = New Negocios.Faturamento.PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.Orcamento, Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))
        ' Codigo_Pesquisado is the services order made by Gera_Pedidos_Servicos. Example:
        ' codigoNota 120 and Codigo_Pesquisado 121 copy to both orders, while 0 or 120 copies only
        ' to order 120, so the same order never gets the payments twice.
        If Codigo_Pesquisado > 0 AndAlso codigoNota <> Codigo_Pesquisado Then
            pagamentoNovoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Pedido, codigoNota, False)
            pagamentoNovoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Pedido, CInt(Codigo_Pesquisado), False)
        Else
            pagamentoNovoServico.CopiarPagamentos(Entities.Faturamento.OrigemPagamento.Pedido, codigoNota, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no services were staged or the order was fully built, and False on a bad
    ''' quote code, a service without a stock nature, or an exception; this is a Function with no
    ''' Return in the Catch, so it yields the Boolean default False there.
    ''' </summary>
    Private Function Gera_Pedidos_Servicos() As Boolean
        Try
            ' Bails out before any database write, because lbl_Cod is later concatenated unquoted
            ' into SQL.
            If Not IsNumeric(lbl_Cod.Text) Then
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            ' DoEvents lets the status bar repaint between the long database steps.
            System.Windows.Forms.Application.DoEvents()

            ' With no staged service rows for this user, nothing is created and Codigo_Pesquisado
            ' is reset to 0, so the payment copy targets only the other order.
            If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Codigo_Pesquisado = 0
                Return True
            End If

            Dim Rateio_CC As String = 0
            Dim Rateio_CME As String = 0
            Dim Rateio_CME_FUF As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' Drops this user's non-service staging rows (X_SERVICO = 0), so the later loop works
            ' over the service lines.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
            System.Windows.Forms.Application.DoEvents()
            Dim cdStatus As String = String.Empty

            ' A company with a billing flowchart takes the status of flowchart item 1; otherwise a
            ' status is read from TBL_STATUS_GLOBAL.
            If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                System.Windows.Forms.Application.DoEvents()
                cdStatus = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
            Else
                frm_Principal.st_Status.Text = "Buscando Status."
                System.Windows.Forms.Application.DoEvents()
                cdStatus = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")
            End If

            ' The status is spliced into the INSERT as a bare number, so an empty or non-numeric
            ' lookup result falls back to "1".
            If Not IsNumeric(cdStatus) Then
                cdStatus = "1"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Pedido - Serviços."
            System.Windows.Forms.Application.DoEvents()

            ' Copies the quote header as it stands, fixing origin 18, taxes 'Inclusos', validity
            ' '10 Dias' and quotation value 0, and stamps the current user as both creator and
            ' updater.
            CnBanco.Execute("INSERT INTO dbo.TBL_PEDIDOS(CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_ORIGEM_DADOS, CD_CLIENTE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DS_IMPOSTOS, DS_OBS, DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, DS_ATENCAO, VL_TOTAL, NR_ITENS, VL_COTACAO, VL_SERVICOS, VL_MATERIAIS, CD_ORCAMENTO)" & " SELECT" & _
                            "						 CD_EMPRESA, CD_FILIAL, " & cdStatus & ", 18, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 'Inclusos', DS_OBS, '10 Dias', DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, DS_ATENCAO, VL_TOTAL, NR_ITENS, 0, VL_SERVICOS, VL_MATERIAIS, CD_ORCAMENTO FROM dbo.SEL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens."
            System.Windows.Forms.Application.DoEvents()

            ' Taken as the code of the header just inserted; every item and the observation update
            ' below use it as CD_PEDIDO.
            Dim Ultimo_Codigo As Long = Funcoes.Busca_Identity("DBO.TBL_PEDIDOS")
            Dim IMPORTACAO_ANT As String = ""

            If IsNumeric(Ultimo_Codigo) Then
                Dim rsTmp As New ADODB.Recordset
                Dim SQL As String

                Dim rsCme As New ADODB.Recordset
                rsCme.ActiveConnection = CnBanco
                rsCme.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                With rsTmp
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Ordering by CD_IMPORTACAO keeps rows of the same import adjacent, which the
                    ' IMPORTACAO_ANT comparison further down relies on to touch each service order
                    ' only once.
                    SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"

                    Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsTmp, SQL)

                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        Dim Item As Integer = 1
                        .MoveFirst()
                        Dim CD_CME As String = ""
                        Dim DS_CME As String = ""
                        Dim UfCliente As String = ""
                        Dim UfFilial As String = ""
                        ' The client UF comes from txt_Client (0 when it is not a number) and the
                        ' branch UF from the main form's status bar. The two are compared for
                        ' every service row.
                        UfCliente = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", String.Format("CD_ENTIDADE = {0}", Funcoes.ToInteger(txt_Cliente.Text, 0)), "", "")
                        UfFilial = frm_Principal.st_UF.Text

                        Do While Not .EOF

                            ' Only service rows need a stock nature; a service without a numeric
                            ' nature aborts the whole loop.
                            If rsTmp.Fields("X_SERVICO").Value = True Then
                                With rsCme
                                    If .State = 1 Then .Close()

                                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rsTmp.Fields("CD_MATERIAL").Value & ")"

                                    Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsCme, SQL)

                                    SQL = String.Empty

                                    ' Same UF selects the in-state columns (DUF), otherwise the
                                    ' out-of-state ones (FUF); a NULL code or description becomes
                                    ' "".
                                    If UfCliente = UfFilial Then
                                        If Not IsDBNull(rsCme.Fields("CD_CME_DUF").Value) Then
                                            CD_CME = rsCme.Fields("CD_CME_DUF").Value
                                        Else
                                            CD_CME = ""
                                        End If
                                        If Not IsDBNull(rsCme.Fields("DS_CME_DUF").Value) Then
                                            DS_CME = rsCme.Fields("DS_CME_DUF").Value
                                        Else
                                            DS_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(rsCme.Fields("CD_CME_FUF").Value) Then
                                            CD_CME = rsCme.Fields("CD_CME_FUF").Value
                                        Else
                                            CD_CME = ""
                                        End If
                                        If Not IsDBNull(rsCme.Fields("DS_CME_FUF").Value) Then
                                            DS_CME = rsCme.Fields("DS_CME_FUF").Value
                                        Else
                                            DS_CME = ""
                                        End If
                                    End If

                                    .Close()
                                End With

                                ' An empty or non-numeric nature code cannot be inserted as a
                                ' number, so the user is told which service is unconfigured and
                                ' the function returns False.
                                If Not IsNumeric(CD_CME) Then
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    rsTmp = Nothing
                                    Return False
                                End If
                            End If

                            ' Both branches reset the shared INSS, IRRF and CSLL rates to "0,00"
                            ' for every row, so a rate left over from the previous row cannot
                            ' reach this one; only the call below can change them.
                            If IsNumeric(rsTmp.Fields("CD_IMPORTACAO").Value) Then
                                Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rsTmp.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsTmp.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            Else
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If

                            If rsTmp.Fields("X_SERVICO").Value = True Then
                                ' Loads the tax rates for this nature and material into the shared
                                ' Aliquota_* fields read by the INSERT.
                                Get_Aliquota_Impostos(CD_CME, rsTmp.Fields("CD_MATERIAL").Value)
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                System.Windows.Forms.Application.DoEvents()
                                ' Rates are converted with CDbl and their comma turned into a dot
                                ' for SQL, e.g. "2,5" becomes 2.5 and then "2.5". The ISS base is
                                ' the line total, and single quotes in the nature description are
                                ' doubled.
                                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (CD_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_SERVICO, CD_USUARIO, CD_USUARIOAT, CD_CME, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, DS_SERVICO, DS_UNIDADE, PR_COMISSAO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" & "SELECT " & _
                                                            Ultimo_Codigo & ", " & Item & ", " & CLng(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CD_CME & ", '" & Replace(DS_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL, AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " & "DS_MATERIAL, DS_UNIDADE, PR_COMISSAO, DS_OBS, GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rsTmp.Fields("CD_ITEM").Value & "")

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                System.Windows.Forms.Application.DoEvents()
                                ' Recalculates taxes for the item just written, identified by
                                ' order, item number, nature and material.
                                CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS " & Ultimo_Codigo & ", " & Item & ", " & CD_CME & ", " & rsTmp.Fields("CD_MATERIAL").Value)

                                ' Item increases only after a service row, so the order's items
                                ' are numbered 1, 2, 3 with no gaps.
                                Item = Item + 1
                            End If

                            If IsNumeric(rsTmp.Fields("CD_IMPORTACAO").Value) Then
                                ' Runs once per distinct import code. Example: codes 50, 50, 51
                                ' give two updates, and DS_OBS gains " 50 " then " 51 ".
                                If IMPORTACAO_ANT <> rsTmp.Fields("CD_IMPORTACAO").Value.ToString() Then
                                    IMPORTACAO_ANT = rsTmp.Fields("CD_IMPORTACAO").Value

                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    System.Windows.Forms.Application.DoEvents()

                                    ' Moves the imported service order to status 2 and then
                                    ' refreshes its hash through GravarMD5, so the hash is
                                    ' computed over the updated row.
                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & IMPORTACAO_ANT)

                                    Procedures.GravarMD5($"CD_ORDEM = {IMPORTACAO_ANT}", "TBL_ORDEM_SERVICO", "")

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    System.Windows.Forms.Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' " & IMPORTACAO_ANT & " ' WHERE CD_PEDIDO = " & Ultimo_Codigo)
                                End If
                            End If


                            System.Windows.Forms.Application.DoEvents()
                            .MoveNext()
                        Loop

                    End If

                    .Close()

                    rsTmp = Nothing
                    rsCme = Nothing

                End With
            End If

            ' Logs the generation against the quote, not the new order.
            Call Procedures.Gravar_Log_Manual(CLng(lbl_Cod.Text), "TBL_ORCAMENTOS", "", "GEROU PEDIDOS SERVICOS - FUNCAO: " & Reflection.MethodInfo.GetCurrentMethod.Name, "", Me)

            ' The shared Codigo_Pesquisado now holds the new order, which
            ' CopiarPagamentosPedidoGerado later reads.
            Codigo_Pesquisado = Ultimo_Codigo

            Return True

        Catch ex As Exception
            ' The exception is reported through Trata_Erros, and the function then returns False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the client UF of a quote from the view. An empty result makes the field read fail on
    ''' EOF, and a NULL value fails the cast to String; both cases land in the Catch and return "".
    ''' </summary>
    Private Function Busca_UF_Cliente_Orcamentos(ByVal Cd_Lancamento As Long) As String
        Try
            Dim rsTmp As New ADODB.Recordset
            Dim SQL As String = ""

            Dim ufCliente As String = ""

            With rsTmp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS WHERE (CD_ORCAMENTO = " & Cd_Lancamento & ")"

                Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsTmp, SQL)

                SQL = String.Empty

                ' With no matching row the recordset is at EOF, and reading the field raises an
                ' error handled below.
                ufCliente = .Fields("DS_UF").Value

                .Close()
            End With

            rsTmp = Nothing

            Return ufCliente

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as for the client, but for the quote's branch UF; failures and missing rows
    ''' likewise return "".
    ''' </summary>
    Private Function Busca_UF_Filial_Orcamentos(ByVal Cd_Lancamento As Long) As String
        Try
            Dim rsTmp As New ADODB.Recordset
            Dim SQL As String = ""

            Dim ufFilial As String = ""

            With rsTmp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & Cd_Lancamento & ")"

                Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsTmp, SQL)

                SQL = String.Empty

                ufFilial = .Fields("DS_UF").Value

                .Close()
            End With

            rsTmp = Nothing

            Return ufFilial

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the NFC-e billing form tied to the status in txt_Status_Situacao, passing
    ''' ProdutosServicos as the fallback value; a non-numeric status is queried as status 0.
    ''' </summary>
    Private Function ObterFormaFaturamentoNfce() As FormaFaturamentoNfce
        Dim comando = $"SELECT NR_TIPO_FATURAMENTO_NFCE FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {Funcoes.ToInteger(txt_Status_Situacao.Text, 0)}"

        Return Funcoes.retornarValorConsulta(Of FormaFaturamentoNfce)(comando, FormaFaturamentoNfce.ProdutosServicos, False)
    End Function

    ''' <summary>
    ''' Reads the fiscal coupon number of the PDV sale whose DAV is this quote's code, passing 0 as
    ''' the fallback value.
    ''' </summary>
    Private Function ObterNumeroCupomFiscalOrcamentoImportadoPdv() As Int32
        Dim comando = $"SELECT NR_CUPOM_FISCAL FROM TBL_PDV WHERE CD_DAV = {Funcoes.ToInteger(txt_Codigo.Text, 0)}"

        Return Funcoes.retornarValorConsulta(Of Int32)(comando, 0, False)
    End Function

End Class
