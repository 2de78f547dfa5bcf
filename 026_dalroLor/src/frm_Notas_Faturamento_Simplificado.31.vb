' Handles several steps of a billing note on this form: building and saving its NF-e access key,
' checking that every item allows the chosen wallet or payment method, delivering or cancelling
' the sale in the TalroLix integration, reconciling order and note quantities, working out
' received and change balances across currency conversions, and sending the note's documents
' through the e-Doc integration. Most methods read the launch code from lbl_Cod or txt_Codigo and
' run SQL against ConexaoBd.CnBanco or the repository helpers. Errors are mostly routed to
' Trata_Erros, so a failing function returns its type's default value instead of throwing.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DocumentoExterno.DUIMP
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios
Imports System.Runtime.InteropServices

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Public Sub Obter_ChaveAcesso_NFE()
        Try
            ' The searched code is set and Localizar runs before any TbNotaFaturamento field is
            ' read, so the key is built from the note just located.
            Variaveis.Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()

            Dim OB_NFE As New nfe

            ' The server clock is the default base date; with retroactive entry the typed emission
            ' date is used instead, so year and month in the key follow the document date.
            Dim Data_Base As DateTime = Busca_DataHora_Servidor(1)
            If X_Digitacao_Retroativa Then
                Data_Base = txt_DtEmissao.Text
            End If

            Dim Dados_Empresa As Object = TbNotaFaturamento("NR_CPFCNPJ_FILIAL").Value

            ' Strips the mask from the branch document, e.g. "11.222.333/0001-44" becomes
            ' "11222333000144".
            Dados_Empresa = Replace(Replace(Replace(CStr(Dados_Empresa), ".", ""), "/", ""), "-", "")

            Dim Codigo_UF As String = OB_NFE.UF_N(frm_Principal.st_UF.Text)
            ' Keeps the last two digits of the year, e.g. 2024 gives "24"; the month is passed as
            ' its plain number, e.g. March gives "3".
            Dim Ano As String = Mid(DateAndTime.Year(Data_Base), 3, 2)
            Dim Mes As String = DateAndTime.Month(Data_Base)
            Dim CPF_CNPJ As String = Dados_Empresa
            Dim Modelo As String = "55"
            ' The DANFE series is padded to three digits, e.g. 1 becomes "001"; a null or
            ' non-numeric series makes CDbl throw and lands in the handler.
            Dim Serie As String = Format(CDbl(TbNotaFaturamento("NR_SERIE_DANFE").Value), "000")
            Dim Numero_NF As String = ed_Documento.Text
            Dim Tipo_Emissao As String = txt_Tipo_NFe.Text

            Dim Chave_Acesso As String
            Chave_Acesso = OB_NFE.ChaveAcesso_NFE_3_10(Codigo_UF, Ano, Mes, CPF_CNPJ, Modelo, Serie, Numero_NF, Tipo_Emissao, "", "", ToLong(txt_Codigo.Text))

            ' The resulting key is stored under the "NFV" tag against the record shown in lbl_Cod.
            Call Grava_Chave_Acesso_NF("NFV", Chave_Acesso, lbl_Cod.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when at least one item of the note is not allowed for the wallet in
    ''' txt_Carteira, so True means a problem was found. A non-numeric lbl_Cod or any exception
    ''' returns False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim X_Carteira As Boolean = False
            Dim Data_Base As DateTime = Busca_DataHora_Servidor(1)
            Dim MSG_Carteiras As String = "Forma de Pagamento não autorizada para materiais na lista." & vbNewLine

            Dim TB_Itens As ADODB.Recordset = New ADODB.Recordset
            Dim sSQL As String = ""

            ' Lets the form repaint before the item query runs.
            Call System.Windows.Forms.Application.DoEvents()

            With TB_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_Itens, sSQL)
                sSQL = String.Empty

                If .RecordCount > 0 Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Do While Not .EOF
                        ' Each material is checked on its own; every rejected item adds one line
                        ' to the message, so the user sees the full list in one box.
                        If Not X_Carteira_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_Carteira.Text) Then
                            MSG_Carteiras += " Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbNewLine
                            X_Carteira = True
                        End If
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            TB_Itens = Nothing

            ' The message box and the error marker on txt_Carteira appear only when some item
            ' failed.
            If X_Carteira Then
                MsgBox(MSG_Carteiras, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.")
            End If

            Return X_Carteira
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Same item loop as the wallet check, but each material is tested against the payment method
    ''' in txt_FrPagto; True means at least one item is not allowed, and a non-numeric lbl_Cod or an
    ''' exception yields False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim X_Carteira As Boolean = False
            Dim Data_Base As DateTime = Busca_DataHora_Servidor(1)
            Dim MSG_Carteiras As String = "Forma de Pagamento não autorizada para materiais na lista." & vbNewLine

            Dim TB_Itens As ADODB.Recordset = New ADODB.Recordset
            Dim sSQL As String = ""

            Call System.Windows.Forms.Application.DoEvents()

            With TB_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_Itens, sSQL)
                sSQL = String.Empty

                If .RecordCount > 0 Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Do While Not .EOF
                        If Not X_Forma_Pagamento_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_FrPagto.Text) Then
                            MSG_Carteiras += " Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbNewLine
                            X_Carteira = True
                        End If
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            TB_Itens = Nothing

            If X_Carteira Then
                MsgBox(MSG_Carteiras, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.")
            End If

            Return X_Carteira
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Sub EntregarVendaViajanteTalroLix()
        ' Runs only when the TalroLix integration is on, launch and customer codes are numeric and
        ' the launch status is past EmAberto.
        If Funcoes.VerificarIntegracaoTalroLix() _
          AndAlso IsNumeric(Me.lbl_Cod.Text) _
          AndAlso IsNumeric(Me.txt_Cliente.Text) _
          AndAlso _statusLancamento > Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.EmAberto Then

            ' When the processed sale carries a DARF, the DARF option dialog is shown instead and
            ' the sale is not delivered here.
            If _vendaProcessada IsNot Nothing _
                AndAlso _vendaProcessada.Darf IsNot Nothing Then
                Dim frm As New frmSelecionarOpcaoDarf(Me.lbl_Cod.Text)
                frm.ShowDialog()

                Return

            End If

            Dim retornoEntregarVenda = _integracaoTalroLix.EntregarVenda(Me.lbl_Cod.Text)
            ' A result with no value means the delivery was not confirmed, so no quota rows are
            ' written and no message is shown.
            If retornoEntregarVenda.HasValue Then
                If _utilizaTalroLix Then
                    Dim valorAjuste As Decimal
                    ' The remaining quota is clamped at zero, e.g. SaldoCota 1000 and a total of
                    ' 250 store 750, while a total of 1200 stores 0.
                    If (SaldoCota - CDec(Me.ed_TotalMoeda.Text)) >= 0 Then
                        valorAjuste = (SaldoCota - CDec(Me.ed_TotalMoeda.Text))
                    Else
                        valorAjuste = 0
                    End If

                    ' Decimal commas are swapped for dots so the value is valid SQL under a
                    ' comma-decimal culture, and single quotes in the name are doubled.
                    Dim instrucao As String = String.Format(
                        "INSERT INTO TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE " +
                        "(CD_LANCAMENTO,     CD_ENTIDADE,       DT_ULTIMA_VENDA, VL_SALDO_COTA,   DS_NOME_VIAJANTE, DT_CADASTRO, DT_ATUALIZACAO,    CD_USUARIO, CD_USUARIOAT) " +
                        " VALUES (                                   {0}, {1}, GETDATE(),       {2} ,  '{3}',    GETDATE(),  GETDATE(), {4}, {5} )",
                        Long.Parse(txt_Codigo.Text),
                        Long.Parse(Me.txt_Cliente.Text),
                        valorAjuste.ToString().Replace(",", "."),
                        Replace(_nomeCliente, "'", "''"),
                        Variaveis.Codigo_Usuario,
                        Variaveis.Codigo_Usuario
                    )

                    ConexaoBd.CnBanco.Execute(instrucao)

                    ' The newest CD_COTA for this launch and user is read back so the product rows
                    ' below point to the quota row just inserted.
                    Dim codigoCota As String = Funcoes.retornarValorConsulta(Of String)(
                        String.Format("SELECT MAX(TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE.CD_COTA) FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE WHERE CD_LANCAMENTO = {0} AND CD_USUARIO = {1}", Long.Parse(txt_Codigo.Text), Variaveis.Codigo_Usuario), "")
                    Dim vlSaldoCotaProduto As Decimal

                    For index As Integer = 0 To Me.dgv_Detalhamento.Rows.Count - 1
                        ' Each grid row is measured against the same VolumeSaldoCota, which is not
                        ' reduced inside the loop, e.g. volume 100 with rows of 30 and 40 stores
                        ' 70 and 60; a negative result is stored as 0.
                        If (Me.VolumeSaldoCota - CDec(Me.dgv_Detalhamento.Rows(index).Cells("NR_QUANTIDADE").Value)) >= 0 Then
                            vlSaldoCotaProduto = Me.VolumeSaldoCota - CDec(Me.dgv_Detalhamento.Rows(index).Cells("NR_QUANTIDADE").Value)
                        Else
                            vlSaldoCotaProduto = 0
                        End If

                        Dim instrucaoProdutos As String = String.Format(
                            "INSERT INTO TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS " +
                            "(CD_COTA,         CD_PRODUTO,                                                NR_QUANTIDADE,                                              DT_CADASTRO, DT_ATUALIZACAO,        CD_USUARIO,       CD_USUARIOAT) " +
                            " VALUES (                                                    {0},  {1}, {2},GETDATE(),     GETDATE() , {3}, {4} )",
                            codigoCota,
                            Me.dgv_Detalhamento.Rows(index).Cells("CD_MATERIAL").Value,
                            vlSaldoCotaProduto.ToString().Replace(",", "."),
                            Variaveis.Codigo_Usuario,
                            Variaveis.Codigo_Usuario
                        )

                        ConexaoBd.CnBanco.Execute(instrucaoProdutos)
                    Next
                End If

                ' The delivery message is shown whenever the integration returned a value, even
                ' when _utilizaTalroLix is off and no quota rows were written.
                MsgBox(String.Format("Venda entregue na data:{0}{1}", vbNewLine, retornoEntregarVenda.Value), MsgBoxStyle.Information, "TalroLix - Entrega da venda")
            End If
        End If
    End Sub

    Private Sub CancelarVendaTalroLix()
        If _utilizaTalroLix Then
            ' Cancellation is sent only when the note has an integration record that has not been
            ' cancelled.
            If VerificarNotaProcessada() Then
                Dim retornoCancelarVenda = _integracaoTalroLix.CancelarVenda(Me.lbl_Cod.Text)
                If retornoCancelarVenda.HasValue Then
                    MsgBox(String.Format("Venda Cancelada:{0}{1}", vbNewLine, retornoCancelarVenda.Value), MsgBoxStyle.Information, "TalroLix - Cancelamento Venda")
                End If
            End If
        End If
    End Sub

    Private Function VerificarNotaProcessada(Optional verificarNotaEntregue As Boolean = False) As Boolean
        ' Counts TalroLix rows for the note with no cancellation date; with verificarNotaEntregue
        ' it also requires a delivery date, and any count above zero returns True.
        Return Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = {0}  AND DT_CANCELAMENTO IS NULL {1}", Me.lbl_Cod.Text, If(verificarNotaEntregue, " AND DT_ENTREGA IS NOT NULL", "")), 0) > 0
    End Function

    Private Function BuscarQuantidadeItensPedido(codigoPedido As String) As Integer
        Dim repositorioBase As Mivorio.Empresarial.Repositorio.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()

        ' Each quantity is cast to INT before summing, so SQL Server truncates fractions, e.g. 2.5
        ' counts as 2.
        Return repositorioBase.BuscarPorQuery(Of Integer)(String.Format("SELECT SUM(CAST(NR_QUANTIDADE AS INT)) AS QUANTIDADE FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0}", codigoPedido))
    End Function

    Private Function BuscarQuantidadeItensNota(codigoNota As String) As Integer
        Dim repositorioBase As Mivorio.Empresarial.Repositorio.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()

        Return repositorioBase.BuscarPorQuery(Of Integer)(String.Format("SELECT SUM(CAST(NR_QUANTIDADE AS INT)) AS QUANTIDADE FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {0}", codigoNota))
    End Function

    Private Function VerificarQuantidadeProdutosSemelhantesNotaFiscalPedido(codigoNota As String, codigoPedido As String) As Boolean
        ' True when the ordered quantity equals this note's quantity plus what earlier notes with
        ' status 2 already billed, e.g. order 10, billed 6, this note 4.
        Return BuscarQuantidadeItensPedido(codigoPedido) = BuscarQuantidadeItensNota(codigoNota) + BuscarQuantidadeItensFaturadoPedido(codigoPedido)
    End Function

    Private Function BuscarQuantidadeItensFaturadoPedido(codigoPedido As String) As Integer
        Dim repositorioBase As Mivorio.Empresarial.Repositorio.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()

        ' ISNULL turns an order with no billed rows into 0 rather than NULL.
        Return repositorioBase.BuscarPorQuery(Of Integer)(String.Format("SELECT ISNULL(SUM(NR_QUANTIDADE_FATURADA), 0) AS QUANTIDADE_FATURADA FROM SEL_PEDIDOS_ITENS_FATURAMENTO WHERE CD_STATUS_NF = 2 AND CD_PEDIDO = {0}", codigoPedido))
    End Function

    Private Function BuscarStatusRealPedido(statusPedido As StatusPedido) As String
        Dim repositorioBase As Mivorio.Empresarial.Repositorio.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim statusRealPedido As String

        ' Each status maps to the CD_STATUS row whose matching flag column is 1; for any other
        ' value statusRealPedido stays Nothing and Nothing is returned.
        Select Case statusPedido
            Case StatusPedido.Finalizado
                statusRealPedido = repositorioBase.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_FINALIZACAO = 1")
            Case StatusPedido.Parcial
                statusRealPedido = repositorioBase.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_PARCIAL = 1")
            Case StatusPedido.Cancelado
                statusRealPedido = repositorioBase.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_PERDIDO = 1")
            Case StatusPedido.Orcamento
                statusRealPedido = repositorioBase.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_ORCAMENTO = 1")
        End Select

        Return statusRealPedido
    End Function

    ''' <summary>
    ''' Builds, but does not run, the query for the newest quotation, by DT_CADASTRO, of the
    ''' currency set in the billing configuration of the current company and branch.
    ''' </summary>
    Private Function RetornarSqlPesquisaCotacaoMoeda()
        Dim sqlRecuperarCotacao As New Text.StringBuilder()
        sqlRecuperarCotacao.AppendLine("SELECT TOP 1 ")
        sqlRecuperarCotacao.AppendLine("       VL_COTACAO,")
        sqlRecuperarCotacao.AppendLine("       TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA ,")
        sqlRecuperarCotacao.AppendLine(vbTab & "   TBL_FINANCEIRO_MOEDAS.DS_MOEDA")
        sqlRecuperarCotacao.AppendLine("FROM TBL_FINANCEIRO_MOEDAS_COTACAO ")
        sqlRecuperarCotacao.AppendLine(String.Format("INNER JOIN TBL_NOTAS_FATURAMENTO_CONFIGURACOES ON TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA = {0} AND", Variaveis.Codigo_Empresa))
        sqlRecuperarCotacao.AppendLine(String.Format("                                                  TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {0}", Variaveis.Codigo_Filial))
        sqlRecuperarCotacao.AppendLine("INNER JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA AND")
        sqlRecuperarCotacao.AppendLine("                                    TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_MOEDA")
        sqlRecuperarCotacao.AppendLine("ORDER BY TBL_FINANCEIRO_MOEDAS_COTACAO.DT_CADASTRO DESC")

        Return sqlRecuperarCotacao.ToString()
    End Function

    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click

        ' The comparison with 0 depends on implicit conversion of the total's text; the searched
        ' item is reset only when a code is loaded and the total is not zero.
        If txt_Codigo.Text <> "" AndAlso ed_vlTotalNf.Text <> 0 Then
            Variaveis.Codigo_Item_Pesquisado = 0
        End If

    End Sub


    Private Function CalcularSaldoRecebido(codigoLancamento As String, valorTotal As String) As String
        Try
            ' The balance is the note total minus everything already converted for the launch,
            ' e.g. 100 minus 60 and 25 gives 15, returned as text; on an exception the function
            ' returns Nothing.
            Return CDbl(valorTotal) - Funcoes.retornarValorConsulta(Of Double)(String.Format("SELECT SUM(VL_CONVERTIDO) FROM TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE CD_LANCAMENTO = {0}", codigoLancamento), 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Function BuscarMoedas() As List(Of MoedaCotacao)
        Return RepositorioBaseEmpresarial.ObterInstancia().BuscarTodosPorQuery(Of MoedaCotacao)("SELECT CD_MOEDA as codigoMoeda, DS_MOEDA as descricaoMoeda FROM TBL_FINANCEIRO_MOEDAS")
    End Function

    Private Function BuscarMoedasTroco(lancamento As String) As List(Of MoedaCotacao)
        Dim moedasVendas = RepositorioBaseEmpresarial.ObterInstancia().BuscarTodosPorQuery(Of Integer)(String.Format("SELECT CD_MOEDA FROM TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE CD_LANCAMENTO = {0}", lancamento))
        ' Returning an empty list early keeps an empty IN () list from reaching the second query;
        ' a currency used in several conversions only repeats inside IN, which does not duplicate
        ' rows.
        If moedasVendas Is Nothing OrElse moedasVendas.Count = 0 Then Return New List(Of MoedaCotacao)()
        Return RepositorioBaseEmpresarial.ObterInstancia().BuscarTodosPorQuery(Of MoedaCotacao)(String.Format("SELECT CD_MOEDA as codigoMoeda, DS_MOEDA as descricaoMoeda FROM TBL_FINANCEIRO_MOEDAS WHERE CD_MOEDA IN ({0})", String.Join(",", moedasVendas)))
    End Function

    Private Function ArredondarCentavos(ByVal valorRecebido As Double, moeda As String, lancamento As String) As Double
        Try
            ' Rounding to six places first stops floating-point residue from slipping past the
            ' thresholds below.
            valorRecebido = Math.Round(valorRecebido, 6)

            ' A leftover strictly between 0 and 0.03 is added to the stored converted value and
            ' reported as 0, e.g. 0.02 raises VL_CONVERTIDO by 0.02.
            If valorRecebido > 0 And valorRecebido < 0.03 Then
                ConexaoBd.CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO_CONVERSAO SET VL_CONVERTIDO = VL_CONVERTIDO + {valorRecebido.ToString.Replace(",", ".")} WHERE CD_MOEDA = {moeda} AND CD_LANCAMENTO = {lancamento}")
                valorRecebido = 0
            ElseIf valorRecebido < 0 And valorRecebido > -0.03 Then
                valorRecebido = valorRecebido * -1
                ConexaoBd.CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO_CONVERSAO SET VL_CONVERTIDO = VL_CONVERTIDO - {valorRecebido.ToString.Replace(",", ".")} WHERE CD_MOEDA = {moeda} AND CD_LANCAMENTO = {lancamento}")
                valorRecebido = 0
            End If

            Return valorRecebido

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Public Function BuscarValorCotacao(codigoMoeda As String) As Decimal
        ' Orders by DT_COTACAO, not by the DT_CADASTRO used in the query built above, so the two
        ' lookups can pick different quotations for the same currency.
        Return Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", codigoMoeda), 0)
    End Function

    Public Function BuscarConversaoTroco(moeda As String, lancamento As String) As List(Of Troco)
        ' Aliases the columns as CODIGO and VALOR so BuscarTodosPorQuery can map each conversion
        ' row onto Troco.
        Return RepositorioBaseEmpresarial.ObterInstancia().BuscarTodosPorQuery(Of Troco)(String.Format("SELECT CD_CONVERSAO AS CODIGO, VL_RECEBIDO AS VALOR FROM TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE CD_MOEDA = {0} AND CD_LANCAMENTO = {1}", moeda, lancamento))
    End Function

    Private Sub btnEnviarEDoc_Click(sender As Object, e As EventArgs) Handles btnEnviarEDoc.Click
        EnviarEDoc()
    End Sub

    ''' <summary>
    ''' Sends the note's documents to e-Doc: it checks the integration URL and token, registers the
    ''' customer, builds the attachments and sends them once per recipient. Any exception shows a
    ''' generic configuration message and skips Trata_Erros.
    ''' </summary>
    Private Sub EnviarEDoc()
        Try
            Dim integracaoEDoc As New IntegracaoEDoc()

            If Not integracaoEDoc.ValidarUrlIntegracao(Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario) Then
                MsgBox("Informe os dados de integração e o token do usuário para efetuar a integração dos documentos.", MsgBoxStyle.Information, "Atenção")
                Return
            End If

            Dim retorno As New Text.StringBuilder
            Dim documentosEnviados = False
            ' An empty code means the customer could not be registered, and the send is replaced
            ' by an error line in retorno.
            Dim codigoClienteEDoc As String = integracaoEDoc.ValidarClienteEdoc(CInt(txt_Cliente.Text), dadosIntegracao)

            If codigoClienteEDoc <> "" Then
                Dim infClientes As InformacoesNota = Funcoes.ObterInformacoesNota(txt_Codigo.Text)

                Funcoes.GerarAnexosEnvioEdoc(txt_Codigo.Text, infClientes, configuracoesEmpresa, "Venda")

                ' Addresses may be separated by commas or semicolons; each part is trimmed and
                ' gets its own send, so a trailing separator yields an empty address.
                Dim destinatarios As String() = infClientes.email.Replace(",", ";").Split(";")
                For Each email In destinatarios
                    Dim usuario As New DocumentosEdoc.UsuarioEdoc() With {.Email = Trim(email), .Nome = infClientes.nome.Replace("-", "")}
                    retorno.Append(integracaoEDoc.PrepararArquivosEnvio(dadosIntegracao, codigoClienteEDoc, txt_Codigo.Text, Variaveis.Codigo_Filial, txt_Cliente.Text, usuario))
                Next

                ' A send counts as successful only when no returned text mentions the launch code;
                ' the note is then flagged as integrated and its MD5 is recorded.
                If Not retorno.ToString.Contains(txt_Codigo.Text) Then
                    Dim codigoLancamento As Long = Long.Parse(txt_Codigo.Text)
                    ConexaoBd.CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_INTEGRADO_EDOC = 1 WHERE CD_LANCAMENTO = {codigoLancamento}")

                    GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO")
                    documentosEnviados = True
                End If


            Else
                retorno.AppendLine($"Nota {txt_Codigo.Text} | Problema ao cadastrar o cliente, verifique a inscrição federal e token de acesso.")
            End If

            ' Any text in retorno, even text without the launch code, shows the problem box and
            ' skips the success message and the Localizar refresh.
            If retorno IsNot Nothing AndAlso retorno.Length > 0 Then
                MsgBox($"Ocorreram alguns problemas ao integrar a nota:{Environment.NewLine}{retorno.ToString()}", MsgBoxStyle.Information, "Atenção")
            Else
                If documentosEnviados Then
                    MsgBox("Documentos enviados com sucesso!", MsgBoxStyle.Information, "Sucesso")
                End If
                Call Localizar()
            End If

        Catch ex As Exception
            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub

End Class
