' Sales-screen routines that read settings, look up prices and taxes, write budget items, check
' stock and turn orders into invoices, each working straight on the database through
' Executar_Consulta and closing every recordset it opens. The methods do not call one another;
' they share session state from Variaveis, above all Codigo_Usuario as the author of each write
' and txt_DescCampo as the collector of stock shortages. Several also write to frm_Principal's
' status bar and call Application.DoEvents so the text shows during long loops. Most routines
' catch every exception, hand it to Trata_Erros and return a neutral value ("0", 0, False or "").
' The two invoice generators have no Try, so a failure reaches the caller that holds the
' transaction.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento

''' <summary>
''' Module routines the sales screens (budgets, orders, pre-sales, service orders) call, kept in
''' Funcoes so both the Funcoes.X and the bare X calls reach them. Values go to the SQL as "?"
''' parameters (Executar_Consulta).
''' </summary>
Partial Public Module Funcoes

    ''' <summary>
    ''' The suggested discount percentage of the payment form for the given products value: the
    ''' TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS range (VL_INICIAL to VL_FINAL) holding it; "0" when none.
    ''' </summary>
    Public Function Get_Desconto_Valor_Forma_Pagamento(ByVal Form As Form, ByVal Cod_Forma_Pagamento As String, ByVal Vl_Produtos As String) As String
        Try
            ' Blank or non-numeric input is treated as "no discount" rather than an error, so a
            ' screen can call this while its fields are still being filled.
            If Not IsNumeric(Cod_Forma_Pagamento) OrElse Not IsNumeric(Vl_Produtos) Then Return "0"

            ' BETWEEN includes both ends, and ORDER BY CD_ITEM with TOP 1 makes the lowest item
            ' win when ranges overlap. For example, 100 falls in both 0–100 (item 1) and 100–200
            ' (item 2), so item 1's percentage is returned.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT TOP 1 PR_DESCONTO_SUGERIDO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS " &
                                                          "WHERE CD_FORMA_PAGAMENTO = ? AND ? BETWEEN VL_INICIAL AND VL_FINAL ORDER BY CD_ITEM",
                                                          CLng(Cod_Forma_Pagamento), CDbl(Vl_Produtos))
            Dim Percentual As String = "0"
            ' The percentage is returned as the database's own text. A null or non-numeric column
            ' keeps "0".
            If Not Rs.EOF AndAlso IsNumeric(Rs.Fields("PR_DESCONTO_SUGERIDO").Value) Then Percentual = CStr(Rs.Fields("PR_DESCONTO_SUGERIDO").Value)
            Rs.Close()
            Return Percentual
        Catch ex As Exception
            ' Any failure yields "0", the same value as "no range found", so callers cannot tell
            ' the two apart.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
            Return "0"
        End Try
    End Function

    ''' <summary>Records on the order the cost center of its seller (TBL_ENTIDADES.CD_CENTRO_CUSTO), when the seller has one.</summary>
    Public Sub Atualiza_Centro_Custo_Pedido_Vendedor(ByVal Form As Form, ByVal Cod_Pedido As String, ByVal Cod_Vendedor As String)
        Try
            ' Both codes must be numeric. Otherwise nothing is read or written.
            If Not IsNumeric(Cod_Pedido) OrElse Not IsNumeric(Cod_Vendedor) Then Exit Sub

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT CD_CENTRO_CUSTO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Cod_Vendedor))
            ' A missing seller row becomes Nothing. That fails the IsNumeric test below just as a
            ' null CD_CENTRO_CUSTO does.
            Dim Centro_Custo As Object = If(Rs.EOF, Nothing, Rs.Fields("CD_CENTRO_CUSTO").Value)
            Rs.Close()

            ' Only a numeric center is written. A seller without one leaves the order's current
            ' cost center untouched rather than clearing it.
            If IsNumeric(Centro_Custo) Then
                Executar_Consulta("UPDATE DBO.TBL_PEDIDOS SET CD_CENTRO_CUSTO = ? WHERE CD_PEDIDO = ?", CLng(Centro_Custo), CLng(Cod_Pedido))
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The budget counterpart of Procedures.Gerar_Produtos_Ficha_Tecnica_Pedido: with the
    ''' operation's NR_GERAR_PRODUTOS_FICHA_TECNICA at 1 or 2, the main product's technical-sheet
    ''' components (X_GERAR_ITEM_NFE = 1) become budget items. Returns True (the caller stops its
    ''' own save) only for mode 2, which also reloads the caller's item grid.
    ''' </summary>
    Public Function Gerar_Produtos_Ficha_Tecnica_Orcamento(ByVal Form As Form) As Boolean
        ' Declared outside the Try so the catch path still returns it. After a failure past the
        ' mode check, mode 2 still reports True and the caller still skips its own save.
        Dim Gerar_Itens As Boolean = False
        Try
            Dim Codigo_Orcamento As String = ""
            Dim Codigo_CME As String = ""
            Dim Codigo_Produto_Principal As String = ""
            Dim Quantidade_Produto_Principal As String = ""

            ' Only these two screens supply data. Any other form leaves all four strings empty,
            ' which fails the numeric check below and returns False.
            If TypeOf Form Is frm_Orcamentos_Itens Then
                Dim Tela = DirectCast(Form, frm_Orcamentos_Itens)
                Codigo_Orcamento = Tela.ed_Orcamento.Text
                Codigo_CME = Tela.Cod_CME
                Codigo_Produto_Principal = Tela.txt_Produto.Text
                Quantidade_Produto_Principal = Tela.txt_NrQuantidade.Text
            ElseIf TypeOf Form Is frm_Orcamentos_Balcao Then
                Dim Tela = DirectCast(Form, frm_Orcamentos_Balcao)
                Codigo_Orcamento = Tela.txt_Codigo.Text
                Codigo_CME = Tela.Cod_CME
                Codigo_Produto_Principal = Tela.txt_Produto.Text
                Quantidade_Produto_Principal = Tela.txt_NrQuantidade.Text
            End If

            ' The operation, budget, main product and quantity must all be numeric before the
            ' operation's mode is read.
            If Not IsNumeric(Codigo_CME) OrElse Not IsNumeric(Codigo_Orcamento) OrElse Not IsNumeric(Codigo_Produto_Principal) OrElse Not IsNumeric(Quantidade_Produto_Principal) Then Return False

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT NR_GERAR_PRODUTOS_FICHA_TECNICA FROM DBO.TBL_CME WHERE CD_CME = ?", CLng(Codigo_CME))
            Dim Modo As Integer = 0
            ' A missing operation or a null mode leaves Modo at 0, which the next check turns into
            ' "do nothing".
            If Not Rs.EOF AndAlso IsNumeric(Rs.Fields("NR_GERAR_PRODUTOS_FICHA_TECNICA").Value) Then Modo = CInt(Rs.Fields("NR_GERAR_PRODUTOS_FICHA_TECNICA").Value)
            Rs.Close()

            If Modo <> 1 AndAlso Modo <> 2 Then Return False
            ' Set before the components are read, so in mode 2 an empty technical sheet still
            ' returns True and the caller still stops its save.
            Gerar_Itens = (Modo = 2)

            Dim Componentes As DataTable = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_GERAR_ITEM_NFE = 1 AND CD_MATERIAL = ?",
                                                                              CLng(Codigo_Produto_Principal)))
            If Componentes.Rows.Count = 0 Then
                MsgBox("NÃO EXISTE ITENS DA FICHA TÉCNICA!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Return Gerar_Itens
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()

            ' The next free item number is MAX + 1, or 1 for a budget with no items. With items 1,
            ' 2 and 5 already saved, insertion starts at 6.
            Rs = Executar_Consulta("SELECT ISNULL(MAX(CD_ITEM), 0) + 1 AS CD_ITEM FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = ?", CLng(Codigo_Orcamento))
            Dim Item As Long = CLng(Rs.Fields("CD_ITEM").Value)
            Rs.Close()

            Dim Sem_Valor As String = ""
            For Each Componente As DataRow In Componentes.Rows
                ' The unit price is the sheet's sale value. When X_VALOR_CUSTO_COMO_VALOR_UNITARIO
                ' is set, the component's cost replaces it. A non-numeric value counts as 0.
                Dim Valor_Unitario As Double = If(IsNumeric(Componente("VL_VENDA_FICHA_TECNICA")), CDbl(Componente("VL_VENDA_FICHA_TECNICA")), 0)
                If Not IsDBNull(Componente("X_VALOR_CUSTO_COMO_VALOR_UNITARIO")) AndAlso CBool(Componente("X_VALOR_CUSTO_COMO_VALOR_UNITARIO")) Then
                    Valor_Unitario = If(IsNumeric(Componente("VL_CUSTO")), CDbl(Componente("VL_CUSTO")), 0)
                End If
                ' Zero-priced components are still inserted. They are only gathered here for the
                ' warning shown after the loop.
                If Valor_Unitario = 0 Then Sem_Valor &= vbNewLine & Componente("CD_MATERIAL_FICHA_TECNICA").ToString & " - " & Componente("DS_MATERIAL_FICHA_TECNICA").ToString

                ' Component quantity per unit times the main product's quantity. For example, 2.5
                ' per unit with 4 units of the main product gives 10.
                Dim Quantidade As Double = CDbl(Componente("NR_QUANTIDADE")) * CDbl(Quantidade_Produto_Principal)

                Executar_Consulta("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS (CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_CME, NR_QUANTIDADE, " &
                                  "VL_UNITARIO, VL_TOTAL, X_PROMOCAO, CD_USUARIO, CD_USUARIOAT, DT_ATUALIZACAO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, 0, ?, ?, GETDATE())",
                                  CLng(Codigo_Orcamento), Item, CLng(Componente("CD_MATERIAL_FICHA_TECNICA")), Componente("DS_MATERIAL_FICHA_TECNICA").ToString,
                                  Componente("DS_ABREVIATURA_FICHA_TECNICA").ToString, CLng(Codigo_CME), Quantidade, Valor_Unitario, Quantidade * Valor_Unitario,
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario))
                ' Item numbers advance locally from the MAX read once above, so every component of
                ' this run gets a consecutive number.
                Item += 1
            Next

            If Trim(Sem_Valor) <> "" Then
                MsgBox("ATENÇÃO!" & vbNewLine & "Existem produtos SEM Valor de Venda: " & vbNewLine & Sem_Valor, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            ' Only mode 2 reloads the grid and opens a blank item. In mode 1 the items are written
            ' but the caller keeps control of its own screen.
            If Gerar_Itens Then
                If TypeOf Form Is frm_Orcamentos_Itens Then
                    DirectCast(Form, frm_Orcamentos_Itens).Carrega_Grid_Itens()
                    DirectCast(Form, frm_Orcamentos_Itens).Novo(0)
                ElseIf TypeOf Form Is frm_Orcamentos_Balcao Then
                    DirectCast(Form, frm_Orcamentos_Balcao).Carrega_Grid_Itens()
                    DirectCast(Form, frm_Orcamentos_Balcao).Novo_Itens(0)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
        End Try
        Return Gerar_Itens
    End Function

    ''' <summary>
    ''' Checks the stock of a document's items before the automatic documents are generated
    ''' (origin 0: budget). Shortages go to TMP_VALIDACAO_ESTOQUE through Verifica_Estoque_Material
    ''' and are shown in frm_Validacao_Estoque; False when any was found.
    ''' </summary>
    Public Function Validar_Estoque_Gerar_Lancamentos_Automaticos(ByVal Nr_Origem As Integer, ByVal Form As Form, ByVal Cod_Lancamento As String) As Boolean
        Try
            ' A non-numeric code fails the check without touching TMP_VALIDACAO_ESTOQUE or the
            ' screens.
            If Not IsNumeric(Cod_Lancamento) Then Return False

            ' txt_DescCampo is emptied before the checks because the result is read back from it
            ' below. A message left from an earlier call would otherwise fail this check.
            Variaveis.txt_DescCampo = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
            Application.DoEvents()

            ' Lines of the same material, operation, lot and warehouse are summed so stock is
            ' checked against their total. Two lines of 3 and 5 are checked as 8. ISNULL turns
            ' missing codes into 0 so the CLng calls below do not fail.
            Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta(
                "SELECT SUM(I.NR_QUANTIDADE) AS NR_QUANTIDADE, I.CD_MATERIAL, ISNULL(I.CD_CME, 0) AS CD_CME, ISNULL(I.CD_LOTE, 0) AS CD_LOTE, " &
                "ISNULL(I.CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, O.CD_FILIAL " &
                "FROM DBO.TBL_ORCAMENTOS_ITENS AS I INNER JOIN DBO.TBL_ORCAMENTOS AS O ON O.CD_ORCAMENTO = I.CD_ORCAMENTO " &
                "WHERE I.CD_ORCAMENTO = ? GROUP BY I.CD_MATERIAL, I.CD_CME, I.CD_LOTE, I.CD_ALMOXARIFADO, O.CD_FILIAL", CLng(Cod_Lancamento)))

            ' A budget without items skips both the cleanup and the checks. With txt_DescCampo
            ' just emptied, it then passes.
            If Itens.Rows.Count > 0 Then
                ' Only this user's earlier rows are removed, so another user's pending stock
                ' report is kept.
                Executar_Consulta("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
                For Each Linha As DataRow In Itens.Rows
                    Verifica_Estoque_Material(CLng(Linha("CD_CME")), CLng(Linha("CD_MATERIAL")), CLng(Linha("CD_FILIAL")), Linha("NR_QUANTIDADE").ToString,
                                              Linha("CD_LOTE").ToString, Linha("CD_ALMOXARIFADO").ToString, False, False, 0, False)
                Next
            End If

            Dim Restricoes As String = Variaveis.txt_DescCampo
            If Trim(Restricoes) <> "" Then
                ' The shortages are shown in frm_Validacao_Estoque, and the caller learns of them
                ' through the False return.
                Centra_Pesquisa_Sem_Maximizar(frm_Validacao_Estoque)
                Return False
            End If

            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A header discount is refused on a document (origin 0: budget) that holds promotion items
    ''' (X_PROMOCAO = 1): False, with the field flagged.
    ''' </summary>
    Public Function Verifica_Desconto_Promocao(ByVal Cod_Lancamento As String, ByVal Nr_Origem As Integer, ByVal Campo_Desconto As TextBox) As Boolean
        Try
            ' A non-numeric budget, or a discount that is empty, zero or negative, needs no check
            ' and passes.
            If Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Campo_Desconto.Text) OrElse CDbl(Campo_Desconto.Text) <= 0 Then Return True

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT COUNT(*) AS NR_ITENS FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = ? AND X_PROMOCAO = 1", CLng(Cod_Lancamento))
            Dim Itens_Promocao As Integer = CInt(Rs.Fields("NR_ITENS").Value)
            Rs.Close()

            If Itens_Promocao > 0 Then
                MsgBox("Existem Produtos em Promoção." & vbNewLine & "Não é Permitido Desconto no Total.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' The field is flagged on frm_Principal's ErrorProvider, the provider the screens
                ' inspect before saving.
                Provider_Erro(frm_Principal.ErrorProvider, Campo_Desconto, "Desconto não Permitido: Produtos em Promoção.", ErrorIconAlignment.MiddleLeft)
                Return False
            End If

            ' An empty message clears a flag left on the field by an earlier refused discount.
            Provider_Erro(frm_Principal.ErrorProvider, Campo_Desconto, "", ErrorIconAlignment.MiddleLeft)
            Return True
        Catch ex As Exception
            ' No form is passed to this routine, so the error is reported with an empty form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The service-order item observation with the program's rule (DS_REGRA_OBS) filled in: each
    ''' @FIELD of the rule takes the item's value from SEL_ORDEM_SERVICO_ITENS (longest names first),
    ''' a rule with # or , is computed by Get_Calculo_SQL, and the result replaces an earlier copy of
    ''' itself at the end of the observation, as Get_Regra_OBS_NF_Item does for invoices.
    ''' </summary>
    Public Function Get_Regra_OBS_Ordem_Itens(ByVal Cod_Ordem As String, ByVal Cod_Item As String, ByVal Ds_Observacao As String, ByVal Ds_Regra As String) As String
        Try
            ' Without numeric codes or a rule there is nothing to build. "" tells the caller to
            ' add no text.
            If Not IsNumeric(Cod_Ordem) OrElse Not IsNumeric(Cod_Item) OrElse Trim(Ds_Regra) = "" Then Return ""

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = ? AND CD_ITEM = ?", CLng(Cod_Ordem), CLng(Cod_Item))
            If Rs.EOF Then
                Rs.Close()
                Return ""
            End If

            Dim Ds_Obs_Regra As String = Ds_Regra
            Dim Campos As New List(Of String)
            ' Every column of the view can be used in the rule as @COLUMN.
            For n As Integer = 0 To Rs.Fields.Count - 1
                Campos.Add(Rs.Fields(n).Name)
            Next
            ' Longest names first, so a short name cannot replace the start of a longer one.
            ' Putting CD_ITEM first would turn @CD_ITEM_PAI into the item's value followed by
            ' _PAI.
            For Each Campo As String In Ordena_Vetor_String_Por_Tamanho(Campos)
                Dim Valor As Object = Rs.Fields(Campo).Value
                Select Case Rs.Fields(Campo).Type.ToString
                    Case "adDecimal", "adNumeric"
                        ' Decimal and numeric columns are written in the Standard format, two
                        ' decimals with group separators, and null counts as 0. Other types use
                        ' their plain text, and null gives "".
                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@" & Campo, Format(CDbl(If(IsDBNull(Valor), 0, Valor)), "Standard"))
                    Case Else
                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@" & Campo, If(IsDBNull(Valor), "", Valor.ToString))
                End Select
            Next
            Rs.Close()

            If Trim(Ds_Obs_Regra) = "" Then Return ""

            ' A # or a comma marks the rule as an expression. It is reshaped and sent to
            ' Get_Calculo_SQL.
            If Ds_Obs_Regra.IndexOf("#") >= 0 OrElse Ds_Obs_Regra.IndexOf(",") >= 0 Then
                Ds_Obs_Regra = Replace(Ds_Obs_Regra, "#", "")
                ' Group dots are dropped and decimal commas become dots before the SQL
                ' calculation. 1.234,56 becomes 1234,56 and then 1234.56.
                Ds_Obs_Regra = Replace(Ds_Obs_Regra, ".", "")
                Ds_Obs_Regra = Replace(Ds_Obs_Regra, ",", ".")
                Ds_Obs_Regra = Get_Calculo_SQL(Ds_Obs_Regra)
            End If

            ' Every earlier copy of the rule's text is removed from the observation first, so
            ' applying the rule again replaces the text instead of appending it twice. The
            ' emptiness check above matters here, since the search text must not be empty.
            Dim Ds_Obs As String = Replace(Ds_Observacao, Ds_Obs_Regra, "", 1, -1, CompareMethod.Binary)
            ' The rule's result is appended after a space, with every occurrence of the exact text
            ' [TEXTO:]+ removed.
            Ds_Obs &= " " & Ds_Obs_Regra.Replace("[TEXTO:]+", "")

            ' Line feeds are removed, runs of spaces collapse to one, and the ends are trimmed.
            ' "abc  " + vbLf + " def" becomes "abc def".
            Return Trim(System.Text.RegularExpressions.Regex.Replace(Replace(Ds_Obs, vbLf, ""), " +", " "))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The order type's document type, kept only when the type validates the tax grid
    ''' (X_VALIDAR_GRADE_TRIBUTARIA), else 0; as frm_Pedidos_Balcao reads it.
    ''' </summary>
    Public Function Verificar_Tipo_Documento_Tipo_Pedido(ByVal Form As Form, ByVal Cod_Tipo_Pedido As String) As Long
        Try
            If Not IsNumeric(Cod_Tipo_Pedido) Then Return 0

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT CD_TIPO_DOCUMENTO, X_VALIDAR_GRADE_TRIBUTARIA FROM DBO.TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = ?", CLng(Cod_Tipo_Pedido))
            Dim Tipo_Documento As Long = 0
            ' The document type is returned only when the code is numeric and the tax-grid flag is
            ' non-null and true. A null flag gives 0 like a false one.
            If Not Rs.EOF AndAlso IsNumeric(Rs.Fields("CD_TIPO_DOCUMENTO").Value) AndAlso
               Not IsDBNull(Rs.Fields("X_VALIDAR_GRADE_TRIBUTARIA").Value) AndAlso CBool(Rs.Fields("X_VALIDAR_GRADE_TRIBUTARIA").Value) Then
                Tipo_Documento = CLng(Rs.Fields("CD_TIPO_DOCUMENTO").Value)
            End If
            Rs.Close()
            Return Tipo_Documento
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Applies the tax grid again to every item of a document (origin 0: order, TBL_PEDIDOS_ITENS):
    ''' CME and the ICMS, ST, PIS and COFINS rates of GradeTributariaServico for each material, then
    ''' SP_TOTAL_PEDIDOS. Items with no grid stay as they are.
    ''' </summary>
    Public Sub Reprocessar_Impostos_Grade_Tributaria(ByVal Form As Form, ByVal Nr_Origem As Integer, ByVal Cod_Lancamento As String, ByVal Cod_Entidade As String)
        Try
            If Not IsNumeric(Cod_Lancamento) Then Exit Sub

            ' DefaultButton2 makes No the default, so pressing Enter does not reprocess.
            If MsgBox("Confirma Reprocessar os Impostos dos Itens pela Grade Tributária?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Reprocessando Impostos."
            Application.DoEvents()

            ' The service takes the order code as Integer. A code beyond Integer range throws here
            ' and ends in Trata_Erros before any item changes.
            Dim Servico As New GradeTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.Pedido, CInt(Cod_Lancamento))
            Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta("SELECT CD_ID, CD_MATERIAL FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", CLng(Cod_Lancamento)))

            Dim Reprocessados As Integer = 0
            For Each Linha As DataRow In Itens.Rows
                Dim Grade = Servico.BuscarGradeTributariaItem(CInt(Linha("CD_MATERIAL")))
                ' An item with no grid, or with a grid lacking an outgoing operation, is skipped
                ' and keeps its current rates.
                If Grade Is Nothing OrElse Not Grade.CodigoCmeSaida.HasValue Then Continue For

                ' A rate the grid lacks is written as 0 through GetValueOrDefault.
                Executar_Consulta("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_CME = ?, DS_CME = ?, AL_ICMS = ?, AL_ICMS_SUBST = ?, AL_MARGEM_SUBST = ?, PR_REDUCAO = ?, " &
                                  "PR_REDUCAO_ST = ?, AL_PIS = ?, AL_COFINS = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_ID = ?",
                                  CLng(Grade.CodigoCmeSaida.Value), If(Grade.DescricaoCmeSaida, ""),
                                  CDbl(Grade.AliquotaIcms.GetValueOrDefault), CDbl(Grade.AliquotaIcmsSubstituto.GetValueOrDefault),
                                  CDbl(Grade.MargemSituacaoTributaria.GetValueOrDefault), CDbl(Grade.PercentualReducaoIcms.GetValueOrDefault),
                                  CDbl(Grade.PercentualReducaoIcmsSt.GetValueOrDefault), CDbl(Grade.AliquotaPis.GetValueOrDefault),
                                  CDbl(Grade.AliquotaCofins.GetValueOrDefault), CLng(Codigo_Usuario), CLng(Linha("CD_ID")))
                Reprocessados += 1
            Next

            ' The order's totals are recomputed after the updates, even when no item was changed.
            Executar_Consulta("EXEC DBO.SP_TOTAL_PEDIDOS ?", CLng(Cod_Lancamento))

            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("Impostos Reprocessados: " & Reprocessados & " Item(ns).", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Form.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The technical sheet's total cost (sum of VL_CUSTO of the material's TBL_MATERIAIS_FICHA_TECNICA
    ''' rows) into the caller's total field; 0 for a material with no sheet.
    ''' </summary>
    Public Sub Calcula_Custo_Total(ByVal Cod_Material As String, ByRef Vl_Custo_Total As String)
        Try
            ' A non-numeric material gives "0.00" in the caller's field instead of leaving its
            ' previous value.
            If Not IsNumeric(Cod_Material) Then
                Vl_Custo_Total = Format(0, "#,##0.00")
                Exit Sub
            End If

            ' ISNULL on the SUM gives 0 for a material without sheet rows. The Format call then
            ' gives 0.00, or 1,234.50 for 1234.5.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT ISNULL(SUM(VL_CUSTO), 0) AS VL_CUSTO FROM DBO.TBL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = ?", CLng(Cod_Material))
            Vl_Custo_Total = Format(CDbl(Rs.Fields("VL_CUSTO").Value), "#,##0.00")
            Rs.Close()
        Catch ex As Exception
            ' After a failure the ByRef field keeps whatever value it had on entry.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sales invoice (TBL_NOTAS_FATURAMENTO) of one or more orders: the header takes the first
    ''' order's client, wallet, payment, freight, seller, carriers, work and notes, the items of all
    ''' the orders follow in order with their taxes calculated (Regra_Calculo_Impostos), then
    ''' SP_TOTAL_NOTAS_FATURAMENTO. The caller holds the transaction. Returns the invoice's code.
    ''' </summary>
    Public Function Gerar_Nota_Venda_Pedidos(ByVal Form As Form, ByVal Pedidos As IList(Of Long)) As Long
        ' Only the first order supplies the header, so the list must hold at least one code.
        ' Pedidos(0) throws on an empty list and, with no Try, the caller sees it.
        Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_STATUS, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " &
                          "CD_FRETE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_OBRA, CD_PEDIDO, DT_EMISSAO, DT_COMPETENCIA, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS) " &
                          "SELECT ?, ?, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, 1, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_OBRA, " &
                          "CD_PEDIDO, CONVERT(DATE, GETDATE()), CONVERT(DATE, GETDATE()), GETDATE(), GETDATE(), DS_OBS FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?",
                          CLng(Codigo_Usuario), CLng(Codigo_Usuario), Pedidos(0))
        ' The header insert is the last insert before this call, and its code becomes each item's
        ' CD_LANCAMENTO.
        Dim Num_Fatura As Long = Busca_Identity("TBL_NOTAS_FATURAMENTO")

        ' Item numbers run on across all the orders. Orders of 2 and 3 items give invoice items 1
        ' to 5, in CD_ITEM order within each order.
        Dim Item As Long = 0
        For Each Pedido In Pedidos
            Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta("SELECT CD_ID FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ? ORDER BY CD_ITEM", Pedido))
            For Each Linha As DataRow In Itens.Rows
                Item += 1
                ' The delivered quantity starts equal to the ordered quantity. The order's
                ' VL_DESCONTO goes to VL_DESCONTO_ITEM and DS_OBS to DS_INFO_ADICIONAL_NFE.
                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO, CD_ITEM, CD_VENDEDOR, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, CD_CME, CD_TABELA_PRECO, " &
                                  "PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, NR_QUANTIDADE_ENTREGUE, AL_ICMS, AL_IPI, PR_REDUCAO, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, " &
                                  "PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO) " &
                                  "SELECT ?, ?, CD_VENDEDOR, CD_MATERIAL, ?, ?, CD_CME, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, NR_QUANTIDADE, AL_ICMS, AL_IPI, " &
                                  "PR_REDUCAO, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, DS_OBS, GETDATE() FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_ID = ?",
                                  Num_Fatura, Item, CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(Linha("CD_ID")))
                ' Taxes are computed per item right after its insert, with origin 1, so each item
                ' is complete before the next one is added.
                Regra_Calculo_Impostos(Form, Num_Fatura, Item, 1)
            Next
        Next

        ' The totals run only once every item exists and has its taxes.
        Executar_Consulta("EXEC DBO.SP_TOTAL_NOTAS_FATURAMENTO ?", Num_Fatura)
        Return Num_Fatura
    End Function

    ''' <summary>
    ''' Other-operations invoice (TBL_NOTAS_EMITIDAS) of one or more orders, of the document type
    ''' given (its wallet and payment when given, else the first order's): header from the first
    ''' order, with Obs added to its notes, and the items of all the orders. The caller holds the
    ''' transaction and then totals the note. Returns the note's code.
    ''' </summary>
    Public Function Gerar_Nota_Outras_Pedidos(ByVal Pedidos As IList(Of Long), ByVal Tipo_Documento As Long, ByVal Carteira As Object, ByVal Forma_Pagamento As Object, ByVal Obs As String) As Long
        ' ISNULL(?, column) falls back to the first order's wallet and payment form when DBNull is
        ' passed. LTRIM removes the leading space when DS_OBS is null: null plus "x" gives " x"
        ' and then "x".
        Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_ORIGEM_DADOS, CD_STATUS, CD_TIPODOCUMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " &
                          "CD_FRETE, CD_VENDEDOR, CD_PEDIDO, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS) " &
                          "SELECT CD_EMPRESA, CD_FILIAL, CD_CLIENTE, 3, 1, ?, ISNULL(?, CD_CARTEIRA), ISNULL(?, CD_FORMA_PAGAMENTO), CD_FRETE, CD_VENDEDOR, CD_PEDIDO, ?, ?, " &
                          "CONVERT(DATE, GETDATE()), CONVERT(DATE, GETDATE()), GETDATE(), GETDATE(), LTRIM(ISNULL(DS_OBS, '') + ' ' + ?) FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?",
                          Tipo_Documento, If(IsNumeric(Carteira), CObj(CLng(Carteira)), DBNull.Value), If(IsNumeric(Forma_Pagamento), CObj(CLng(Forma_Pagamento)), DBNull.Value),
                          CLng(Codigo_Usuario), CLng(Codigo_Usuario), Obs, Pedidos(0))
        ' The note code is taken right after the header insert and numbers every item below.
        Dim Nr_Nota As Long = Busca_Identity("TBL_NOTAS_EMITIDAS")

        Dim Item As Long = 0
        For Each Pedido In Pedidos
            Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta("SELECT CD_ID FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ? ORDER BY CD_ITEM", Pedido))
            For Each Linha As DataRow In Itens.Rows
                Item += 1
                ' Null ICMS, substitution and reduction values are copied as 0. The IPI rate and
                ' the prices are copied as they are.
                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_VENDEDOR, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, CD_CME, DS_CME, PR_COMISSAO, " &
                                  "CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, AL_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, " &
                                  "PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_ALMOXARIFADO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO) " &
                                  "SELECT ?, ?, CD_VENDEDOR, CD_MATERIAL, ?, ?, CD_CME, DS_CME, PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, ISNULL(AL_ICMS, 0), " &
                                  "ISNULL(Al_ICMS_SUBST, 0), ISNULL(AL_MARGEM_SUBST, 0), ISNULL(PR_REDUCAO, 0), AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, " &
                                  "DS_UNIDADE, CD_ALMOXARIFADO, DS_OBS, GETDATE() FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_ID = ?",
                                  Nr_Nota, Item, CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(Linha("CD_ID")))
            Next
        Next

        ' Nothing here totals the note, so the caller must do it before relying on its values.
        Return Nr_Nota
    End Function

    ''' <summary>The finalization status (TBL_STATUS_GLOBAL.X_FINALIZACAO) that an invoiced order takes, "" when none is configured.</summary>
    Public Function Status_Finalizacao_Pedido() As String
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT TOP 1 CD_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE X_FINALIZACAO = 1")
        ' Convert.ToString turns a null CD_STATUS into "", the same as finding no row.
        Dim Status As String = If(Rs.EOF, "", Convert.ToString(Rs.Fields("CD_STATUS").Value))
        Rs.Close()
        Return Status
    End Function

End Module
