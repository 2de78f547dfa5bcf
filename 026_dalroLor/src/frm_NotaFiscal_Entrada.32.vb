' Backs the incoming invoice form with field lookups, search launchers, a totals check and import
' actions. Typed codes are checked in Validating handlers. Each one queries the database and
' either fills the matching label or shows an ErrorProvider icon and cancels, which keeps focus in
' the box. Search dialogs get their context through shared variables: Variaveis.frm_Nome or
' frm_Chamou say who asked, and Codigo_Pesquisado carries the chosen code back. User text always
' passes through ValorNumericoSql before it is put into lookup SQL, and several actions end by
' calling Localizar to reload the record.
Imports System.ComponentModel
Imports System.Convert
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Core
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.NotaCompra
Imports Mivorio.Empresarial.Entities.Faturamento.OrdemServicoFaturamento
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Negocios.Exportacoes
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Extensoes
Imports Mivorio.Frameworks.Logging

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a typed accounting table code into its description. Only tables whose
    ''' NR_METODO_USO_MULTIPLA_CONTABILIZACAO is 0 or 1 count as found. Non-numeric text, including
    ''' empty text, clears the label and any icon and is accepted.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try

            ' Text equal to Variaveis.txt_DescCampo skips the lookup and leaves the label
            ' unchanged.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaContabil.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim TbCidade As New ADODB.Recordset
                Dim Sql As String

                With TbCidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the
                    ' found/not-found test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    '==================================
                    'CONSULTA O Banco de Dados
                    '==================================
                    Sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & ValorNumericoSql(txt_TabelaContabil.Text) & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 1) "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing, TbCidade, Sql)
                    Sql = String.Empty
                    '==================================


                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here until a known code or non-numeric text is
                        ' entered.
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        ' The success path repeats the call with no message, dropping an icon left
                        ' by an earlier failed code.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, , ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    ' The recordset is closed and released on both branches, so each validation
                    ' opens a fresh one.
                    TbCidade = Nothing
                End With

            Else
                lbl_TabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, , ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            ' Errors are reported with the handler name and swallowed, and e.Cancel stays False,
            ' so focus may still leave.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the apportionment window only for a saved record. A new record is saved first, and an
    ''' existing one may be saved after a prompt. Afterwards the record is reloaded so values
    ''' changed there show on this form.
    ''' </summary>
    Private Sub btn_Ajustar_Valores_Rateados_Click(sender As Object, e As EventArgs) Handles btn_Ajustar_Valores_Rateados.Click
        Try
            ' Status 2 blocks the adjustment. Non-numeric status text makes CType throw, which is
            ' handled by the Catch below.
            If CType(ed_Status.Text, Double) = 2 Then Exit Sub

            '==================================
            'GRAVAR DADOS DO CABECALHO
            '==================================

            If Not IsNumeric(lbl_Cod.Text) Then
                ' A new record has no numeric code yet. If lbl_Cod is still non-numeric after
                ' Gravar(0), the save produced no record and nothing opens.
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' The save prompt appears only when the user has alter permission and btn_Editar
                ' is disabled. Otherwise the stored record is used as is.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Checked after both branches, so the apportionment form never opens without a record
            ' code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            '==================================
            'REALIZANDO O RATEIO
            '==================================
            frm_Chamou = Name
            ' frm_Chamou is set to this form's name just before the dialog opens.
            Centra_Pesquisa_Sem_Maximizar(frm_NotaFiscal_Entrada_Valores_Rateados)
            Codigo_Pesquisado = lbl_Cod.Text
            ' Codigo_Pesquisado is set to this record's code right before Localizar, so the reload
            ' targets the record just adjusted.
            Call Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when all six header amounts equal the sums of the same columns over the
    ''' note's items. For example, a header discount of 10 with item discounts 4 and 6 matches, but
    ''' 4 and 5 give 9 and the result is False. On any exception the error is reported and the
    ''' function ends without Return, yielding False.
    ''' </summary>
    Private Function Totais_Rateios() As Boolean
        Try
            Dim Sql As String
            Dim Total_OK As Boolean = True
            With TbNFEntrada_Total
                ' The recordset is shared at form level and may still be open from an earlier
                ' call, so it is closed before being reopened.
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' ISNULL turns the NULL sums of a note with no items into 0, so the Double
                ' conversions below never meet DBNull. lbl_Cod.Text is concatenated directly and
                ' must hold a numeric code.
                Sql = "SELECT ISNULL(SUM(VL_FRETENF),0) AS VL_FRETENF, " &
               "ISNULL(SUM(VL_FRETEAP),0) AS VL_FRETEAP, " &
               "ISNULL(SUM(VL_OUTRAS_DESPESAS),0) AS  VL_OUTRAS_DESPESAS, " &
               "ISNULL(SUM(VL_SEGURO),0) AS VL_SEGURO, " &
               "ISNULL(SUM(VL_OUTROS), 0) AS VL_OUTROS, " &
               "ISNULL(SUM(VL_DESCONTO), 0 ) AS VL_DESCONTO " &
               "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
               "WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing, TbNFEntrada_Total, Sql)
                Sql = String.Empty
            End With

            With TbNFEntrada_Total
                .Requery()
                ' Each mismatch clears the flag, but every field is still compared. Header texts
                ' are parsed with the current culture, and an empty box throws into the Catch.
                If CType(txt_VlDesconto.Text, Double) <> CType(.Fields("VL_DESCONTO").Value, Double) Then Total_OK = False
                If CType(txt_VlFrete_NF.Text, Double) <> CType(.Fields("VL_FRETENF").Value, Double) Then Total_OK = False
                If CType(txt_VlFrete_Conhecimento.Text, Double) <> CType(.Fields("VL_FRETEAP").Value, Double) Then Total_OK = False
                If CType(txt_VlOutras_Despesas.Text, Double) <> CType(.Fields("VL_OUTRAS_DESPESAS").Value, Double) Then Total_OK = False
                If CType(txt_VlSeguro.Text, Double) <> CType(.Fields("VL_SEGURO").Value, Double) Then Total_OK = False
                If CType(txt_VlOutras.Text, Double) <> CType(.Fields("VL_OUTROS").Value, Double) Then Total_OK = False
            End With

            Return Total_OK
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub txtMunicipioDestino_GotFocus(sender As Object, e As EventArgs) Handles txtMunicipioDestino.GotFocus
        ComFocus(Me, txtMunicipioDestino, "Código do Município de Destino.", 1)
    End Sub

    Private Sub txtMunicipioDestino_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMunicipioDestino.KeyDown
        ' The search key opens the same city search as the button beside the box.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarMunicipioDestino()
        End If
    End Sub

    Private Sub txtMunicipioDestino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMunicipioDestino.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtMunicipioDestino_LostFocus(sender As Object, e As EventArgs) Handles txtMunicipioDestino.LostFocus
        SemFocus(Me, txtMunicipioDestino, 2)
    End Sub

    ''' <summary>
    ''' Looks up the destination city and shows it as "city / UF". An empty result counts as not
    ''' found and cancels validation. Text equal to Variaveis.txt_DescCampo skips everything,
    ''' including the label reset.
    ''' </summary>
    Private Sub txtMunicipioDestino_Validating(sender As Object, e As CancelEventArgs) Handles txtMunicipioDestino.Validating
        If txtMunicipioDestino.Text <> Variaveis.txt_DescCampo Then
            If IsNumeric(txtMunicipioDestino.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Município de Destino."
                Application.DoEvents()

                Dim sql As String
                sql = $"SELECT DS_CIDADE + ' / ' + DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = {ValorNumericoSql(txtMunicipioDestino.Text)}"

                ' retornarValorConsulta supplies the single value of the query, and the label
                ' shows it directly.
                lblMunicipioDestino.Text = retornarValorConsulta(Of String)(sql)

                ' Label.Text never returns Nothing, so a missing row shows up here as an empty
                ' string.
                If String.IsNullOrEmpty(lblMunicipioDestino.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioDestino, "Nenhum Município com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioDestino, , ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' Non-numeric text clears the city and its error icon and is accepted.
                lblMunicipioDestino.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioDestino, , ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btnMunicipioDestino_Click(sender As Object, e As EventArgs) Handles btnMunicipioDestino.Click
        PesquisarMunicipioDestino()
    End Sub

    Private Sub txtMunicipioOrigem_GotFocus(sender As Object, e As EventArgs) Handles txtMunicipioOrigem.GotFocus
        ComFocus(Me, txtMunicipioOrigem, "Código do Município de Origem.", 1)
    End Sub

    Private Sub txtMunicipioOrigem_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMunicipioOrigem.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarMunicipioOrigem()
        End If
    End Sub

    Private Sub txtMunicipioOrigem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMunicipioOrigem.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtMunicipioOrigem_LostFocus(sender As Object, e As EventArgs) Handles txtMunicipioOrigem.LostFocus
        SemFocus(Me, txtMunicipioOrigem, 2)
    End Sub

    ''' <summary>
    ''' Same steps as the destination handler, applied to the origin box, label and message.
    ''' </summary>
    Private Sub txtMunicipioOrigem_Validating(sender As Object, e As CancelEventArgs) Handles txtMunicipioOrigem.Validating
        If txtMunicipioOrigem.Text <> Variaveis.txt_DescCampo Then
            If IsNumeric(txtMunicipioOrigem.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Município de Origem."
                Application.DoEvents()

                Dim sql As String
                sql = $"SELECT DS_CIDADE + ' / ' + DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = {ValorNumericoSql(txtMunicipioOrigem.Text)}"

                lblMunicipioOrigem.Text = retornarValorConsulta(Of String)(sql)

                If String.IsNullOrEmpty(lblMunicipioOrigem.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioOrigem, "Nenhum Município com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioOrigem, , ErrorIconAlignment.MiddleLeft)
                End If

            Else
                lblMunicipioOrigem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioOrigem, , ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btnMunicipioOrigem_Click(sender As Object, e As EventArgs) Handles btnMunicipioOrigem.Click
        PesquisarMunicipioOrigem()
    End Sub

    Private Sub PesquisarMunicipioDestino()
        ' The suffix tells the shared city search which caller's field to fill, because origin and
        ' destination both open frm_PesqCidade.
        Variaveis.frm_Nome = $"{Name}_MunicipioDestino"
        Centra_Pesquisa(frm_PesqCidade, "frm_Cidade")
    End Sub

    Private Sub PesquisarMunicipioOrigem()
        Variaveis.frm_Nome = $"{Name}_MunicipioOrigem"
        Centra_Pesquisa(frm_PesqCidade, "frm_Cidade")
    End Sub

    ''' <summary>
    ''' Loads the invoice nature for Lancamento, asks where to store, and writes the storage record
    ''' only for a non-zero address code. No Try is used here, so exceptions, such as from CInt,
    ''' reach the caller.
    ''' </summary>
    Private Sub ArmazenagemSiproquim()
        Armazenamento.ObterNaturezaNfOutraNotas(Lancamento)

        Dim armazenarNaPropriaFilial = ArmazenamentoNaPropriaFilial()
        Dim codigoEnderecoArmazenagem = ObterCodigoEnderecoArmazenagem(armazenarNaPropriaFilial)
        ' Zero means no address was chosen, so nothing is written.
        If codigoEnderecoArmazenagem = 0 Then Exit Sub

        Armazenamento.GravarArmazenamentoNf(Lancamento, codigoEnderecoArmazenagem, armazenarNaPropriaFilial)

    End Sub

    Private Function ArmazenamentoNaPropriaFilial() As Boolean
        ' Any answer other than Yes selects storage at another address, chosen through a search.
        Return MsgBox("Armazenamento será nessa filial?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes
    End Function

    ''' <summary>
    ''' In the own-branch case the code comes from txt_Filial. Otherwise the address search sets
    ''' Codigo_Pesquisado, which stays 0 when the search closes without a choice; then
    ''' ArmazenagemSiproquim writes nothing. CInt throws if txt_Filial is empty or non-numeric, and
    ''' the exception then leaves ArmazenagemSiproquim before anything is written.
    ''' </summary>
    Private Function ObterCodigoEnderecoArmazenagem(ByVal armazenarNaPropriaFilial As Boolean) As Integer

        If armazenarNaPropriaFilial Then
            Return CInt(txt_Filial.Text)
        Else
            frm_Chamou = Name
            ' Reset before the search, so a code left by an earlier search is not taken as this
            ' choice.
            Codigo_Pesquisado = 0
            Centra_Pesquisa(frm_PesqEntidades_Endereco_Entrega, "frm_Entidades_Endereco_Entrega")
            Return CInt(Codigo_Pesquisado)
        End If

    End Function

    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' The "_Obra" suffix lets the generic search route its result to the work field.
            Variaveis.frm_Nome = Name & "_Obra"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a work code to its description with the same not-found cancel rule as the
    ''' accounting table lookup. Non-numeric text clears the label.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Obra.Validating
        Try
            If txt_Obra.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Obra.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim TbPesq As New ADODB.Recordset
                Dim Sql As String

                With TbPesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' The connection and client cursor are set before Abrir_RecordSet, and the
                    ' RecordCount test below depends on the cursor.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                '==================================
                'CONSULTA O Banco de Dados
                '==================================
                Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & ValorNumericoSql(txt_Obra.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing, TbPesq, Sql)
                Sql = String.Empty
                '==================================

                If TbPesq.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhuma Obra com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in txt_Obra until a known code is entered.
                    e.Cancel = True
                Else
                    lbl_Obra.Text = TbPesq.Fields("DS_OBRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, , ErrorIconAlignment.MiddleLeft)
                End If

                TbPesq.Close()
                TbPesq = Nothing

            Else
                lbl_Obra.Text = ""
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' The key's character code goes through Numeros, and the returned code replaces the typed
        ' key.
        e.KeyChar = ToChar(Numeros(ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Parses text with the current culture and writes it in invariant form for SQL. With pt-BR,
    ''' "1.234,5" becomes 1234.5 and is written as "1234.5". NumberStyles.Any also accepts
    ''' parentheses, so "(5)" gives "-5". Text that does not parse gives the literal NULL, and with
    ''' ANSI_NULLS on, "= NULL" matches no row, so callers take their not-found path.
    ''' </summary>
    Private Shared Function ValorNumericoSql(ByVal texto As String) As String
        Dim valor As Decimal
        If Decimal.TryParse(texto, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, valor) Then
            Return valor.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key reuses the button handler, so both paths set frm_Nome the same
                ' way.
                btn_Obra_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows, view-only, the purchase orders linked to this entry together with their items.
    ''' Codigo_Pesquisado is zeroed first so no earlier search result carries into this dialog.
    ''' </summary>
    Private Sub btnExibirOrdemCompra_Click(sender As Object, e As EventArgs) Handles btnExibirOrdensCompra.Click
        Try
            Variaveis.frm_Nome = Name
            Variaveis.Codigo_Pesquisado = 0
            Dim parametros = New ParametrosPesquisa With {.apenasVisualizacao = True}
            GerarPesquisaPrincipal(parametros)
            ' Order matters: the secondary setup overwrites TituloTabPanelGridSecundaria, which
            ' the primary setup set to "Ordem Compra".
            GerarPesquisaSecundaria(parametros)

            Dim pesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Configures the main grid's title, columns, table and SQL, and filters it to orders whose
    ''' CD_LANCAMENTO_ENTRADA equals the code in lbl_Cod.
    ''' </summary>
    Private Sub GerarPesquisaPrincipal(parametros As ParametrosPesquisa)

        parametros.tituloFormulario = "Pesquisa de Ordens de Compra"
        parametros.TituloTabPanelGridSecundaria = "Ordem Compra"

        parametros.AdicionarColunaGrid("Código", "CD_ORDEM_COMPRA", False, 80, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 60, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Status", "DS_STATUS", False, 100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Emissão", "DT_EMISSAO", False, 100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Entidade", "DS_ENTIDADE", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Comprador", "DS_COMPRADOR", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Vl. Total", "VL_TOTAL", False, 100, True, True, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA"

        parametros.sqlPesquisa = _notaCompraRepositorio.RetornarSqlBuscarOrdemServicoExibirOrdens()

        ' lbl_Cod.Text is inserted unquoted, so the filter is valid only for a numeric code.
        parametros.filtroSqlPesquisa = $"CD_LANCAMENTO_ENTRADA = {lbl_Cod.Text}"

    End Sub

    ''' <summary>
    ''' Enables the item grid and defines its columns. Rows are linked to the selected order through
    ''' ORDENS.CD_ORDEM_COMPRA.
    ''' </summary>
    Private Sub GerarPesquisaSecundaria(parametros As ParametrosPesquisa)
        parametros.HabilitarSecundaGrid = True
        parametros.TituloTabPanelGridSecundaria = "Itens Ordem Compra"
        parametros.AdicionarColunaNaGridSecundaria("Código", "CD_MATERIAL", False, 70, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaNaGridSecundaria("Produto", "DS_MATERIAL", True, 400, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaNaGridSecundaria("Quantidade", "NR_QUANTIDADE", False, 100, DataGridViewContentAlignment.NotSet)
        ' The same NR_QUANTIDADE_FATURADA field is captioned "Qtde. Faturada" when the status is 2
        ' and "Qtde. a Faturar" otherwise. CDbl throws on non-numeric status text.
        parametros.AdicionarColunaNaGridSecundaria(If(CDbl(ed_Status.Text) <> 2, "Qtde. a Faturar", "Qtde. Faturada"), "NR_QUANTIDADE_FATURADA", False, 100, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaNaGridSecundaria("Qtde. Saldo", "NR_SALDO", False, 100, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaNaGridSecundaria("Cód. Conversão", "CD_UNIDADE_CONVERSAO", False, 100, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaNaGridSecundaria("Fator Conversão", "DS_UNIDADE", False, 100, DataGridViewContentAlignment.NotSet)

        parametros.TabelaPesquisaGridSecundaria = "TBL_COMPRAS_ORDEM_COMPRA_ITENS"

        ' The item SQL is built from txt_Codigo.Text, while the main filter uses lbl_Cod.Text.
        parametros.SqlPesquisaGridSecundaria = _notaCompraRepositorio.RetornaSqlBuscarOrdemServicoItensExibirOrdens(txt_Codigo.Text)

        parametros.FiltroVinculoPrimeiraGrid = "ORDENS.CD_ORDEM_COMPRA"

        ' The grouping refers to the aliases ITENS and MU, so the SQL set at 408 has to expose
        ' them.
        parametros.AgruparGridSecundaria = "ITENS.CD_MATERIAL, ITENS.DS_MATERIAL, ITENS.NR_SALDO, ITENS.NR_QUANTIDADE, ITENS.CD_UNIDADE_CONVERSAO, MU.DS_UNIDADE"

    End Sub
    Private Sub txt_notaLiquidacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_notaLiquidacao.Validating
        ' A value longer than 20 characters only shows the icon. e.Cancel is not set, so focus can
        ' still leave. Shorter text clears the icon.
        If txt_notaLiquidacao.Text.Length > 20 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_notaLiquidacao, "Número informado não deve ser maior que 20 caracteres", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_notaLiquidacao, , ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_notaLiquidacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_notaLiquidacao.KeyPress
        ' Same per-key filter as txt_Obra, passing each key's code through Numeros.
        e.KeyChar = ToChar(Numeros(ToInt32(e.KeyChar)))
    End Sub

    Private Sub ImportarNFeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportarNFeToolStripMenuItem.Click
        ' After the import dialog closes, Localizar reloads the form. Only the NFe import then
        ' opens the cost breakdown, while the NFSe, NFCom and CTe imports just reload.
        Centra_Pesquisa(frm_Importar_NFe_NotaFiscal_Entrada)
        Call Localizar()
        AbrirDesdobramentoDeCustos()
    End Sub

    Private Sub ImportarNFSeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportarNFSeToolStripMenuItem.Click
        Centra_Pesquisa(frm_Importar_NFSe_NotaFiscal_Entrada)
        Call Localizar()
    End Sub

    Private Sub ImportarNFComToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportarNFComToolStripMenuItem.Click
        Centra_Pesquisa(frm_Importar_NFCom_NotaFiscal_Entrada)
        Call Localizar()
    End Sub

    Private Sub ImportarCTeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarCTeToolStripMenuItem.Click
        Centra_Pesquisa(frm_Importar_CTe)
        Localizar()
    End Sub

End Class
