' Handles the lookup and currency fields of the entry form and reprocesses markup pricing for
' entry items. Focus, key and validation events on txt_Codigo and txt_Moeda hand off to shared
' helpers. Validating a numeric code looks up the entry for the current company, and also the
' current branch unless the user is an administrator, then loads it through Localizar. Validating
' a currency code shows its description and refreshes the quotation. ReprocessarMarkup reads the
' semicolon-delimited strings in ListaMarkup, writes new sale prices and a history row for each
' material and, when configured, recalculates that material's price-table rows from rule
' expressions evaluated in SQL.
#Region "IMPORTS"

Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Empresa
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil

#End Region

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS"

#End Region

#Region "CONTROLES"

#End Region

#Region "TRATATIVA DE CAMPOS"

#Region "GOT FOCUS"

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus

        ' Shows the hint text for the lookup field through the shared ComFocus helper.
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus

        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)

    End Sub

#End Region

#Region "KEYDOWN"

    ''' <summary>
    ''' Only the key held in Variaveis.Cd_Campo_Pesq opens the currency search. Every other key
    ''' returns at once and is processed normally.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown

        Try

            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub

            ' Reuses the button handler, so the keyboard and the button open the same search.
            Call btn_Moeda_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "KEY PRESS"

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        ' Each typed character is passed by its code through Numeros, and the returned code
        ' replaces the keystroke. Filtering therefore happens before the character reaches the
        ' text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

#Region "LOST FOCUS"

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus

        Call SemFocus(Me, txt_Moeda, 1)

    End Sub

#End Region

#Region "VALIDATING"

    ''' <summary>
    ''' Loads an existing entry when a numeric code is typed. The code only searches and never
    ''' creates a record with that number.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' When the box still holds the Variaveis.txt_DescCampo text, no real code was entered,
            ' so the lookup is skipped. The status bar is not reset in this case.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text skips the query without any message, and only the status text is
            ' reset below.
            If IsNumeric(txt_Codigo.Text) = True Then

                Dim _Rst_Geral As New ADODB.Recordset

                Dim _SQL As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                ' Lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                With _Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Uses a client-side ADO cursor (adUseClient), which makes RecordCount
                    ' reliable for the found/not-found test below.
                    .CursorLocation = 3

                    Dim objUsuariosRepositorio = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                    ' Loads the current user so the branch filter can be dropped for
                    ' administrators.
                    Dim _rUsuario As Mivorio.Empresarial.Entities.Usuarios.Usuario = objUsuariosRepositorio.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario))

                    ' Always filters by company. For non-administrators, the interpolated If adds
                    ' a filter on the current branch, so they cannot open another branch's
                    ' entries.
                    _SQL = $"SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = {txt_Codigo.Text}) And (CD_EMPRESA = {Variaveis.Codigo_Empresa}) {If(_rUsuario.Administrador, "", $"And (CD_FILIAL = {Variaveis.Codigo_Filial})")}"

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst_Geral, _SQL)

                    _SQL = String.Empty

                    If .RecordCount > 0 Then
                        ' Stores the found code in the shared Variaveis.Codigo_Pesquisado before
                        ' Localizar runs, which is where the code is handed to it.
                        Variaveis.Codigo_Pesquisado = CLng(.Fields("CD_ENTRADA").Value)
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbInformation + vbOKOnly, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        ' On a miss, the box is cleared and Novo(0) resets the form. The user is
                        ' therefore left with an empty form rather than a stale record.
                        Call Novo(0)
                    End If

                    .Close()
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, MethodBase.GetCurrentMethod)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the currency code and fills lbl_Moeda with the matching description. An unknown code
    ''' sets e.Cancel, which keeps focus in the box until a valid code is entered.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating

        Try

            Dim _SQL As String

            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' An empty or non-numeric value is not treated as an error. It clears the description
            ' and any error icon, then leaves without cancelling.
            If txt_Moeda.Text = "" Or IsNumeric(txt_Moeda.Text) = False Then
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."

            Application.DoEvents()

            Dim _Rst_Moeda As New ADODB.Recordset

            With _Rst_Moeda
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                _SQL = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst_Moeda, _SQL)
                _SQL = String.Empty
                ' Cancelling validation here blocks leaving the field while the error icon
                ' explains why.
                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    ' The quotation is refreshed only after a currency has been found and its
                    ' description shown.
                    Call Get_Cotacao_Moeda()
                End If
                .Close()
                ' Drops the recordset reference after closing it. This handler creates a new
                ' recordset on every validation.
                _Rst_Moeda = Nothing
            End With

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "CLICK"

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click

        Try

            ' Records the caller in the shared Variaveis.frm_Nome before the shared search form
            ' opens, with the _Moeda suffix marking the currency field. Centra_Pesquisa then opens
            ' frm_PesqPadrao over the currency list.
            Variaveis.frm_Nome = Me.Name & "_Moeda"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Markup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Markup.Click
        ' Runs only when lbl_Cod holds a numeric code and ed_Status.Text equals 2; VB converts the
        ' text for the comparison. The replacement value is updated before the markup values are
        ' recalculated.
        If IsNumeric(lbl_Cod.Text) AndAlso ed_Status.Text = 2 Then
            Atualiza_Valor_Reposicao()
            Atualiza_Valores_Markup()
        End If

    End Sub

#End Region

#End Region

#Region "METODOS DE ORDENAÇÃO"

    ''' <summary>
    ''' Applies each pending markup line to the database. The material gets its new minimum and sale
    ''' price, a history row is inserted, the edited flag is reset and GravarMD5 is called. If
    ''' configuracoesMarkup.AtualizaTabelaPreco is set, every price-table row of the material for
    ''' this company and for the branch in txt_Filial is also recalculated. The autorizaMarkupEmLote
    ''' argument decides whether one confirmation covers all items.
    ''' </summary>
    Private Sub ReprocessarMarkup(configuracoesMarkup As ConfiguracoesMarkup, autorizaMarkupEmLote As Boolean)

        frm_Principal.st_Status.Text = "Aguarde... Reprocessando Markup."

        Application.DoEvents()

        Dim atualizaValorTabelaPreco As Boolean = False

        Try

            For Each item In ListaMarkup

                If Trim(item) = "" Then
                    ' A blank entry ends the whole run, not just this item, so every later item in
                    ' ListaMarkup is left unprocessed.
                    Exit Sub
                End If

                ' Each item is one semicolon-delimited line, and fields up to index 17 are read. A
                ' shorter line throws and falls into the Catch, which stops processing.
                Dim itensLista() As String = Split(item, ";")

                ' Money fields drop their thousands dots here, and the commas become dots when the
                ' values are placed in the SQL. For example, "1.234,56" becomes "1234,56" and then
                ' 1234.56 in the statement.
                Dim VL_UNITARIO_MATERIAL_SISTEMA As String = itensLista(0).Replace(".", "")
                Dim VL_VENDA_MATERIAL_SISTEMA As String = itensLista(1).Replace(".", "")
                Dim VL_VENDA_MINIMO_MATERIAL_SISTEMA As String = itensLista(2).Replace(".", "")
                Dim VL_ULTIMA_COMPRA As String = itensLista(3).Replace(".", "")
                ' Percentage fields carry no thousands separator, so only the comma is swapped.
                ' For example, "12,5" becomes "12.5", which Val and SQL both read as twelve and a
                ' half.
                Dim NR_PR_LUCRO_ATUAL As String = itensLista(4).Replace(",", ".")
                Dim NR_PR_DESPESA_FIXAS_ATUAL As String = itensLista(5).Replace(",", ".")
                Dim VL_CUSTO_CALCULO As String = itensLista(6).Replace(",", ".")
                Dim NR_PR_OUTRAS_ATUAL As String = itensLista(7).Replace(",", ".")
                Dim NR_PR_ICMS_ATUAL As String = itensLista(8).Replace(",", ".")
                Dim DS_MOTIVO_AJUSTE_CUSTO As String = itensLista(9)
                Dim DS_ENTIDADE_MOTIVO As String = itensLista(10)
                ' The material field holds the code before a dash. For example, "123 - X" gives
                ' "123".
                Dim CD_MATERIAL As String = itensLista(11).Split("-"c)(0).Trim()
                Dim RegraMarkupTabelaPrecoItem As String = itensLista(13)
                Dim VL_CUSTO_OPERACAO As String = itensLista(15)
                Dim CD_ENTRADA_DOCUMENTO As String = itensLista(16)
                Dim NR_ITEM_DOCUMENTO As String = itensLista(17)

                _contextoIoc.ExecutarComando($"UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = {Replace(VL_VENDA_MINIMO_MATERIAL_SISTEMA, ",", ".")}, VL_VENDA = {Replace(VL_VENDA_MATERIAL_SISTEMA, ",", ".")}, DT_ATUALIZACAO = GETDATE() WHERE CD_MATERIAL = {CD_MATERIAL}")

                _contextoIoc.ExecutarComando($"INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP(CD_MATERIAL,CD_USUARIO,      DT_ATUALIZACAO,NR_DOCUMENTO,        DS_ENTIDADE,              VL_ANTERIOR,                                   VL_ATUALIZADO,                                                  VL_ULTIMA_COMPRA,                       VL_ICMS,VL_PIS,VL_COFINS,VL_FRETE,VL_OUTRAS,                                  NR_PR_LUCRO,                         NR_PR_DESPESAS_FIXAS,          DS_MOTIVO)" &
                    $"VALUES ({CD_MATERIAL},{Variaveis.Codigo_Usuario},GETDATE(),     '{Replace(DS_MOTIVO_AJUSTE_CUSTO, "'", "''")}','{Replace(DS_ENTIDADE_MOTIVO, "'", "''")}',{Replace(VL_UNITARIO_MATERIAL_SISTEMA, ",", ".")},{Replace(VL_VENDA_MATERIAL_SISTEMA, ",", ".")},{Replace(VL_ULTIMA_COMPRA, ",", ".")},	  0,     0,       0 ,       0,        0,{Replace(NR_PR_LUCRO_ATUAL, ",", ".")},{Replace(NR_PR_DESPESA_FIXAS_ATUAL, ",", ".")},'GERADO VIA MARKUP')")

                _contextoIoc.ExecutarComando($"UPDATE DBO.TBL_MATERIAIS SET X_VL_VENDA_EDITADO_MARKUP = 0 WHERE CD_MATERIAL = {CD_MATERIAL}")
                Procedures.GravarMD5($"CD_MATERIAL = {CD_MATERIAL}", "TBL_MATERIAIS", "")

                If configuracoesMarkup.AtualizaTabelaPreco Then
                    If Not atualizaValorTabelaPreco Then
                        ' The prompt appears for the first item that reaches this point. A Yes
                        ' sets the flag to autorizaMarkupEmLote, so with False the question is
                        ' asked again for every item. A No ends the whole run, but this item's
                        ' material updates above have already been written.
                        If MsgBox($"Markup Configurado para Atualizar Tabelas de Preço!{vbNewLine}Confirma Atualizar Tabelas de Preço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                            Exit Sub
                        Else
                            atualizaValorTabelaPreco = autorizaMarkupEmLote
                        End If

                    End If

                    Dim regraMarkupTabelaPreco As String = If(configuracoesMarkup.RegraMarkupTabelaPreco, "")
                    Dim regraMarkupTabelaPrecoMinimo As String = If(configuracoesMarkup.RegraMarkupTabelaPrecoMinimo, "")

                    ' Price-table rows come back as late-bound objects, so fields such as
                    ' PR_LUCRO_ESTIMADO are resolved at run time by name.
                    Dim itensTabelasPrecos = _repositorio.BuscarTodosPorQuery(Of Object)($"SELECT CD_ID, VL_UNITARIO, CD_FORMA_PAGAMENTO, PR_TABELA_PRECO_MARKUP , PR_LUCRO_ESTIMADO , PR_LUCRO_MINIMO_ESTIMADO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE (CD_MATERIAL = {CD_MATERIAL}) And (CD_EMPRESA = {Variaveis.Codigo_Empresa}) And (CD_FILIAL = {txt_Filial.Text})")

                    If itensTabelasPrecos.Count > 0 Then

                        ' Keeps pristine copies of the three rule templates. Each table row then
                        ' starts from the original text rather than from the previous row's
                        ' substituted values.
                        Dim regraMarkupTabelaPrecoReserva As String = RegraMarkupTabelaPrecoItem
                        Dim regraMarkupTabelaPrecoReservaMinimo As String = regraMarkupTabelaPrecoMinimo
                        Dim regraMarkupTabelaPrecoReservaEstimado As String = regraMarkupTabelaPreco

                        VL_VENDA_MATERIAL_SISTEMA = Format(CDbl(VL_VENDA_MATERIAL_SISTEMA), "#,##0.00")

                        For Each itemTabelaPrecos As Object In itensTabelasPrecos
                            regraMarkupTabelaPrecoMinimo = regraMarkupTabelaPrecoReservaMinimo

                            If Not Trim(regraMarkupTabelaPrecoMinimo) = "" Then

                                ' Profit percentages are formatted with two decimals and a dot, so
                                ' they can be placed straight into the SQL expression. For
                                ' example, 30 becomes "30.00".
                                Dim NR_PR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO As String = Replace(Format(CDbl(itemTabelaPrecos.PR_LUCRO_MINIMO_ESTIMADO), "##0.00"), ",", ".")
                                Dim NR_PR_LUCRO_ESTIMADO_TABELA_PRECO As String = Replace(Format(CDbl(itemTabelaPrecos.PR_LUCRO_ESTIMADO), "##0.00"), ",", ".")

                                regraMarkupTabelaPrecoMinimo = Replace(regraMarkupTabelaPrecoMinimo, "@NR_LUCRO_ESTIMADO_TABELA_PRECO", NR_PR_LUCRO_ESTIMADO_TABELA_PRECO)
                                regraMarkupTabelaPrecoMinimo = Replace(regraMarkupTabelaPrecoMinimo, "@NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO", NR_PR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO)

                                ' The rule text becomes a computed column. The remaining @ markers
                                ' are stripped so that the field names resolve against the markup
                                ' view row for this entry and item. A null result falls back to 0.
                                Dim resultadoVendaMinimo = If(_repositorio.BuscarPorQuery(Of Object)($"SELECT {Replace(regraMarkupTabelaPrecoMinimo, "@", "")} AS VL_REGRA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = {CD_ENTRADA_DOCUMENTO}) And (CD_ITEM = {NR_ITEM_DOCUMENTO})"), 0)
                                _contextoIoc.ExecutarComando("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_MINIMO = " & Replace(resultadoVendaMinimo, ",", ".") & " WHERE CD_ID = " & itemTabelaPrecos.CD_ID)
                            End If

                            regraMarkupTabelaPreco = regraMarkupTabelaPrecoReservaEstimado

                            ' A sale price is chosen in one of three ways, in this order. First
                            ' the configuration-wide estimated rule is used. If that is empty and
                            ' the item has no rule of its own, the markup formula is used.
                            ' Otherwise the item's rule is evaluated with @VL_UNITARIO set to this
                            ' row's current price.
                            If Not Trim(regraMarkupTabelaPreco) = "" Then

                                Dim NR_PR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO As String = Replace(Format(CDbl(itemTabelaPrecos.PR_LUCRO_MINIMO_ESTIMADO), "##0.00"), ",", ".")
                                Dim NR_PR_LUCRO_ESTIMADO_TABELA_PRECO As String = Replace(Format(CDbl(itemTabelaPrecos.PR_LUCRO_ESTIMADO), "##0.00"), ",", ".")

                                regraMarkupTabelaPreco = Replace(regraMarkupTabelaPreco, "@NR_LUCRO_ESTIMADO_TABELA_PRECO", NR_PR_LUCRO_ESTIMADO_TABELA_PRECO)
                                regraMarkupTabelaPreco = Replace(regraMarkupTabelaPreco, "@NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO", NR_PR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECO)

                                VL_VENDA_MATERIAL_SISTEMA = If(_repositorio.BuscarPorQuery(Of Decimal?)($"SELECT {Replace(regraMarkupTabelaPreco, "@", "").Replace(",", ".")} AS VL_REGRA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = {CD_ENTRADA_DOCUMENTO}) And (CD_ITEM = {NR_ITEM_DOCUMENTO})"), 0)
                                _contextoIoc.ExecutarComando("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(VL_VENDA_MATERIAL_SISTEMA, ",", ".") & " WHERE CD_ID = " & itemTabelaPrecos.CD_ID)

                            ElseIf Trim(RegraMarkupTabelaPrecoItem) = "" Then

                                VL_UNITARIO_MATERIAL_SISTEMA = itemTabelaPrecos.VL_UNITARIO

                                ' Unless AtualizaCustoTabelaPreco is set, the row's own current
                                ' price becomes the cost base for the formula instead of the entry
                                ' cost.
                                If Not configuracoesMarkup.AtualizaCustoTabelaPreco Then
                                    VL_CUSTO_CALCULO = itemTabelaPrecos.VL_UNITARIO
                                End If

                                ' Divides the cost by the share left after the percentages for
                                ' other costs, ICMS, fixed expenses and profit. For example, cost
                                ' 50 with 0, 18, 12 and 20 gives 50 / ((100 - 50) / 100) = 100.
                                VL_VENDA_MATERIAL_SISTEMA = (CDbl(VL_CUSTO_CALCULO) / ((100 - (Val(NR_PR_OUTRAS_ATUAL) + Val(NR_PR_ICMS_ATUAL) + Val(NR_PR_DESPESA_FIXAS_ATUAL) + Val(NR_PR_LUCRO_ATUAL))) / 100))

                                _contextoIoc.ExecutarComando("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(VL_VENDA_MATERIAL_SISTEMA, ",", ".") & " WHERE CD_ID = " & itemTabelaPrecos.CD_ID)
                            Else
                                ' Rebuilt from the reserve copy on each row, so the @VL_UNITARIO
                                ' value is this row's price and not an earlier row's.
                                RegraMarkupTabelaPrecoItem = Replace(regraMarkupTabelaPrecoReserva, "@VL_UNITARIO", Replace(CDbl(itemTabelaPrecos.VL_UNITARIO), ",", "."))

                                VL_VENDA_MATERIAL_SISTEMA = If(_repositorio.BuscarPorQuery(Of Decimal?)($"SELECT {Replace(RegraMarkupTabelaPrecoItem, "@", "")} AS VL_REGRA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = {CD_ENTRADA_DOCUMENTO}) And (CD_ITEM = {NR_ITEM_DOCUMENTO})"), 0)
                                _contextoIoc.ExecutarComando("UPDATE DBO.TBL_TABELA_PRECOS_ITENS Set VL_UNITARIO = " & Replace(VL_VENDA_MATERIAL_SISTEMA, ",", ".") & " WHERE CD_ID = " & itemTabelaPrecos.CD_ID)
                            End If

                            ' A positive per-table markup is applied on top of the chosen price,
                            ' and the row is written again. For example, 100 with 10 becomes 110.
                            If CDbl(itemTabelaPrecos.PR_TABELA_PRECO_MARKUP) > 0 Then
                                VL_VENDA_MATERIAL_SISTEMA = CDbl(VL_VENDA_MATERIAL_SISTEMA) + CDbl(VL_VENDA_MATERIAL_SISTEMA) * CDbl(itemTabelaPrecos.PR_TABELA_PRECO_MARKUP) / 100
                                _contextoIoc.ExecutarComando("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(VL_VENDA_MATERIAL_SISTEMA, ",", ".") & " WHERE CD_ID = " & itemTabelaPrecos.CD_ID)
                            End If

                            ' Builds a number format from Numero_Casas_Decimais_Vl_Unitario. For
                            ' example, 2 gives "#,##0.00" and 3 gives "#,###0.000".
                            Dim mascaraVLs As String = $"#,{New String("#"c, Numero_Casas_Decimais_Vl_Unitario)}0.{New String("0"c, Numero_Casas_Decimais_Vl_Unitario)}"

                            VL_CUSTO_OPERACAO = Format(CDbl(VL_CUSTO_OPERACAO), mascaraVLs)
                            VL_VENDA_MATERIAL_SISTEMA = Format(CDbl(VL_VENDA_MATERIAL_SISTEMA), mascaraVLs)

                            ' Copies the operation cost into the row only when the configuration
                            ' asks for it and the cost is positive. The invariant culture keeps a
                            ' dot as the decimal separator in the SQL.
                            If configuracoesMarkup.AtualizaCustoParaCustoOperacao AndAlso CDbl(VL_CUSTO_OPERACAO) > 0 Then
                                _contextoIoc.ExecutarComando("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_CUSTO = " & CDbl(VL_CUSTO_OPERACAO).ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE CD_ID = " & itemTabelaPrecos.CD_ID)
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any failure stops the remaining items and is reported through Trata_Erros.
            ' Statements already run for earlier items stay applied.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
