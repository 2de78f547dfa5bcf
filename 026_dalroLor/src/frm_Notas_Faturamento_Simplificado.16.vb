' Helper routines of the simplified billing-note form, each building SQL from form fields and from
' the shared company and branch codes in Variaveis. One finds an item's latest issue date across
' billing notes and point-of-sale coupons, and another cascades status changes from a billing
' entry to its linked order, quote and service order. Others test whether the product or note
' total is zero, warn about a document number already used by the same customer, and load the
' latest quote for the chosen currency. Apart from the date lookup, each routine catches its own
' exceptions and reports them through Trata_Erros, so the caller sees no exception.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Data.OleDb
Imports System.Text
Imports Mivorio.Empresarial.GestaoDiario
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Linq
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the newest issue date of the item as a yyyyMMdd string, or Nothing. Each half of the
    ''' UNION ALL keeps only its own newest row through an inner TOP 1 ordered descending. The outer
    ''' TOP 1 then orders the formatted strings descending, which works because yyyyMMdd text sorts
    ''' in the same order as the dates. Whichever is later, the newest billing note or the newest
    ''' coupon, wins.
    ''' </summary>
    Private Function RetornaDataUltimaNotaEmitida(ByVal codigoItem As String) As String

        ' The code is concatenated straight into the SQL, so a non-numeric value returns Nothing
        ' before any query is built.
        If Not IsNumeric(codigoItem) Then
            Return Nothing
        End If

        Dim str_Sql As New StringBuilder()
        str_Sql.AppendLine("SELECT TOP 1 FORMAT(DT_EMISSAO, 'yyyyMMdd') FROM(")
        str_Sql.AppendLine("SELECT DT_EMISSAO FROM (SELECT TOP 1 DT_EMISSAO FROM TBL_NOTAS_FATURAMENTO")
        str_Sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS")
        str_Sql.AppendLine("ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        str_Sql.AppendLine("INNER JOIN TBL_CME")
        str_Sql.AppendLine("ON TBL_NOTAS_FATURAMENTO_ITENS.CD_CME = TBL_CME.CD_CME")
        str_Sql.AppendLine(String.Format("WHERE TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = {0}", codigoItem))
        ' Only notes released for printing, whose item CME has stock movement (X_ESTOQUE = 1), in
        ' the current company and branch are counted.
        str_Sql.AppendLine(String.Format("AND TBL_NOTAS_FATURAMENTO.CD_STATUS = {0}", StatusNotaFaturamento.ImpressaoLiberada))
        str_Sql.AppendLine("AND TBL_CME.X_ESTOQUE = 1")
        str_Sql.AppendLine(String.Format("AND TBL_NOTAS_FATURAMENTO.CD_EMPRESA =  {0} AND TBL_NOTAS_FATURAMENTO.CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
        str_Sql.AppendLine("ORDER BY 1 DESC) AS NOTAS")
        str_Sql.AppendLine("")
        str_Sql.AppendLine("UNION ALL")
        str_Sql.AppendLine("")
        ' The coupon date is aliased to DT_EMISSAO so that both halves of the UNION ALL expose the
        ' same column.
        str_Sql.AppendLine("SELECT DT_EMISSAO FROM (SELECT TOP 1 DT_CUPOM_FISCAL AS DT_EMISSAO FROM TBL_PDV")
        str_Sql.AppendLine("INNER JOIN TBL_PDV_ITENS")
        str_Sql.AppendLine("ON TBL_PDV.CD_PDV = TBL_PDV_ITENS.CD_PDV")
        str_Sql.AppendLine(String.Format("WHERE TBL_PDV_ITENS.CD_MATERIAL = {0}", codigoItem))
        str_Sql.AppendLine(String.Format("AND TBL_PDV.CD_STATUS = {0}", StatusPdv.ImpressaoLiberada))
        str_Sql.AppendLine(String.Format("AND CD_EMPRESA =  {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
        str_Sql.AppendLine("ORDER BY 1 DESC) AS PDV) AS TABELA")
        str_Sql.AppendLine("ORDER BY 1 DESC")

        Dim repositorioConsulta As New Mivorio.Empresarial.Repositorio.RepositorioBase
        Dim resultado As String
        resultado = repositorioConsulta.BuscarPorQuery(Of String)(str_Sql.ToString())

        ' An empty or blank result is turned into Nothing, so callers test a single "no date"
        ' value.
        If Trim(resultado) = "" Then
            Return Nothing
        Else
            Return resultado
        End If

    End Function

    ''' <summary>
    ''' Reads the billing entry's links (CD_PEDIDO, CD_ORCAMENTO, CD_ORDEM_SERVICO) and updates each
    ''' related record. Orders get the status flagged X_PERDIDO in TBL_STATUS_GLOBAL, or the partial
    ''' status. Quotes and service orders are set to status 4, and GravarMD5 runs on each of them
    ''' after the update; the order updates never call it. A non-numeric code exits without any
    ''' query.
    ''' </summary>
    Private Sub Cancela_Relacionamentos(ByVal Cod_Lancamento As String, ByVal Origem As Long)
        Try

            If Not IsNumeric(Cod_Lancamento) Then
                Exit Sub
            End If

            Dim rst_Cancela_Relacionamentos As New ADODB.Recordset
            Dim str_SQL As String = ""


            With rst_Cancela_Relacionamentos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                str_SQL = "SELECT CD_PEDIDO, CD_ORCAMENTO, CD_ORDEM_SERVICO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Cancela_Relacionamentos, str_SQL)
                str_SQL = String.Empty

                ' Fields are read only from the current, that is the first, row of the result.
                If .RecordCount > 0 Then
                    '---------------------------------------------------------------------------------------------------
                    '--- Caso não exista Relacionamento Entre Cadastro, a Nota será Cancelada pois foi Lançada na Mão!
                    Dim Str_Novo_Status_Pedido As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_PERDIDO = 1")
                    Dim Str_CD_Pedido As String = ""
                    Dim Str_CD_Orcamento As String = ""
                    Dim Str_CD_OS As String = ""


                    '--- Cancela Pedido, Orçamento, Ordem de Servi­­ço Relacionada ao Faturamento
                    If IsNumeric(.Fields("CD_PEDIDO").Value) Then

                        '--- Cancelar por Relacionamento ( CODIGO LANÇAMENTO ) Pode acontecer dele ter sido lançado na mão
                        '--- E ainda assim conter mais de um pedido relacionado, somente um vem, assim   descobre qual pedido fazer
                        '--- update no loop.
                        If IsNumeric(Str_Novo_Status_Pedido) Then

                            ' When this check on the note and the order passes, the order gets the
                            ' lost status. Otherwise it falls back to the partial status, but only
                            ' if one is configured.
                            If VerificarQuantidadeProdutosSemelhantesNotaFiscalPedido(Cod_Lancamento, CStr(.Fields("CD_PEDIDO").Value)) Then
                                str_SQL = $"UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = {Str_Novo_Status_Pedido} WHERE CD_PEDIDO = {.Fields("CD_PEDIDO").Value}"

                                ConexaoBd.CnBanco.Execute(str_SQL)
                            Else
                                ' A CD_STATUS greater than zero means a status flagged X_PARCIAL
                                ' exists. If none is configured, the order is left unchanged.
                                If retornarValorConsulta(Of Integer)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_PARCIAL = 1") > 0 Then
                                    str_SQL = $"UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = {BuscarStatusRealPedido(StatusPedido.Parcial)} WHERE CD_PEDIDO = " & .Fields("CD_PEDIDO").Value
                                    ConexaoBd.CnBanco.Execute(str_SQL)
                                End If
                            End If

                        Else
                            ' Only the order update is skipped here. The order's quote and service
                            ' order are still set to status 4 below.
                            MsgBox("O Pedido Nr.: " & .Fields("CD_PEDIDO").Value & " não pode ser Cancelado!" & vbNewLine & "Não Existe Status de Cancelamento de Pedidos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If

                        ' The order's own quote and service order are looked up in TBL_PEDIDOS, so
                        ' they are cancelled even when the billing entry does not link them
                        ' directly.
                        Str_CD_Orcamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_PEDIDOS", "CD_PEDIDO = " & .Fields("CD_PEDIDO").Value)

                        If IsNumeric(Str_CD_Orcamento) Then
                            str_SQL = "UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Str_CD_Orcamento
                            ConexaoBd.CnBanco.Execute(str_SQL)
                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Str_CD_Orcamento), "TBL_ORCAMENTOS")
                        End If

                        Str_CD_OS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_SERVICO", "TBL_PEDIDOS", "CD_PEDIDO = " & .Fields("CD_PEDIDO").Value)

                        If IsNumeric(Str_CD_OS) Then
                            str_SQL = "UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Str_CD_OS
                            ConexaoBd.CnBanco.Execute(str_SQL)
                            GravarMD5(String.Format("CD_ORDEM = {0}", Str_CD_OS), "TBL_ORDEM_SERVICO")
                        End If

                    End If


                    '--- Cancela Pedido, Orçamento, Ordem de Servi­­ço Relacionada ao Faturamento
                    If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then

                        ' This branch runs independently of the order branch. Because the branches
                        ' run in sequence, an order given the partial status above can be
                        ' overwritten with the lost status here, if this quote points to the same
                        ' order.
                        str_SQL = "UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value
                        ConexaoBd.CnBanco.Execute(str_SQL)
                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", .Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS")

                        Str_CD_Pedido = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                        ' Unlike the order branch, there is no partial-status fallback here. The
                        ' linked order is updated only when both the order code and the lost
                        ' status are numeric.
                        If IsNumeric(Str_CD_Pedido) AndAlso IsNumeric(Str_Novo_Status_Pedido) Then
                            str_SQL = "UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Str_Novo_Status_Pedido & " WHERE CD_PEDIDO = " & Str_CD_Pedido
                            ConexaoBd.CnBanco.Execute(str_SQL)
                        End If

                        Str_CD_OS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_SERVICO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                        If IsNumeric(Str_CD_OS) Then
                            str_SQL = "UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Str_CD_OS
                            ConexaoBd.CnBanco.Execute(str_SQL)
                            GravarMD5(String.Format("CD_ORDEM = {0}", Str_CD_OS), "TBL_ORDEM_SERVICO")
                        End If

                    End If


                    '--- Cancela Pedido, Orçamento, Ordem de Servi­­ço Relacionada ao Faturamento
                    If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then

                        ' A service order linked directly gets status 4, and then the quote linked
                        ' to it does too. A record reached through several branches is simply
                        ' written again with the same value.
                        str_SQL = "UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & .Fields("CD_ORDEM_SERVICO").Value
                        ConexaoBd.CnBanco.Execute(str_SQL)
                        GravarMD5(String.Format("CD_ORDEM = {0}", rst_Cancela_Relacionamentos.Fields("CD_ORDEM_SERVICO").Value), "TBL_ORDEM_SERVICO")

                        Str_CD_Orcamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_ORDEM_SERVICO", "CD_ORDEM = " & .Fields("CD_ORDEM_SERVICO").Value)

                        If IsNumeric(Str_CD_Orcamento) Then
                            str_SQL = "UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Str_CD_Orcamento
                            ConexaoBd.CnBanco.Execute(str_SQL)
                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Str_CD_Orcamento), "TBL_ORCAMENTOS")
                        End If

                    End If

                End If


                ' The recordset is closed and released only on the normal path. An exception jumps
                ' to the handler first.
                .Close()

                rst_Cancela_Relacionamentos = Nothing

            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the checked value is zero or negative, meaning there is nothing to bill.
    ''' By default it checks _valorProdutos; with X_Validar_Total it reads the note total text box.
    ''' For example, a value of 0 gives True and 150 gives False.
    ''' </summary>
    Private Function Verifica_Itens(Optional ByVal X_Validar_Total As Boolean = False) As Boolean
        Dim bln_Retorno As Boolean
        Try

            Dim str_Valor As String = ""

            If X_Validar_Total = True Then
                str_Valor = ed_vlTotalNf.Text
            Else
                str_Valor = CStr(_valorProdutos)
            End If

            If CDbl(str_Valor) <= 0 Then
                bln_Retorno = True
            Else
                bln_Retorno = False
            End If

        Catch Ex As Exception
            ' Text that CDbl cannot convert, such as an empty box, lands here and is treated as a
            ' zero value (True).
            bln_Retorno = True
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
        Return bln_Retorno
    End Function

    ''' <summary>
    ''' Searches for another billing entry with the same customer code (stored in CD_FORNECEDOR) and
    ''' document number. If one is found and the user agrees, it loads the first match into the form
    ''' through Codigo_Pesquisado and Localizar.
    ''' </summary>
    Private Sub Verif_Duplicidade()
        Try

            Dim rst_Verificar_Duplic As ADODB.Recordset
            Dim str_SQL As String


            ' Both fields must be numeric; otherwise the check is skipped silently and the status
            ' bar is not touched.
            If Not IsNumeric(txt_Cliente.Text) Or Not IsNumeric(ed_Documento.Text) Then
                Exit Sub
            End If

            '--- Verificando se existe a Nota Lançada
            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            ' DoEvents lets the status bar repaint with the waiting message before the query
            ' blocks the UI thread.
            Application.DoEvents()

            rst_Verificar_Duplic = New ADODB.Recordset
            With rst_Verificar_Duplic
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' NR_DOCUMENTO is compared as quoted text, while the customer code is inserted as
                ' a number.
                str_SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_FORNECEDOR = " & txt_Cliente.Text & ") AND (NR_DOCUMENTO = '" & ed_Documento.Text & "')"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Verificar_Duplic, str_SQL)
                str_SQL = String.Empty

                If .RecordCount > 0 Then
                    If MsgBox("REGISTRO DUPLICADO." & Chr(13) & "Deseja Visualizar o Lançamento?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Application.DoEvents()

                        '-- Enviando o Código + Marca de Pesquisa
                        Codigo_Pesquisado = CLng(.Fields("CD_LANCAMENTO").Value)
                        Call Localizar()
                    End If
                Else
                    ' When no duplicate exists, the recordset is released and the status is reset
                    ' here, because the method exits early.
                    .Close()
                    rst_Verificar_Duplic = Nothing
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                .Close()

                rst_Verificar_Duplic = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the quote box for the selected currency, taking the most recent positive VL_COTACAO by
    ''' DT_COTACAO. When the currency has no positive quote, it falls back to 1, then reformats the
    ''' form fields.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try

            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            ' The count check runs first so that the TOP 1 lookup is made only when a positive
            ' quote row exists. Otherwise the default of 1 is used.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then
                txt_VlCotacao.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                txt_VlCotacao.Text = CStr(1)
            End If

            Call Formata_Campos()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
