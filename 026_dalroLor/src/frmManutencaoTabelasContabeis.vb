' Lets the user pick a note origin (sales invoices, other issued notes or purchase entry notes)
' and filter by an emission date range and optional code lists. The matching notes are listed in a
' grid, and the ticked rows get their accounting table code set to one new code. The origin
' combo's index drives three parallel switches: the SELECT builder in the search button, the table
' name in RetornarNomeTabela and the UPDATE in RetornarSqlAtualizacao. Index 0, 1 and 2 must mean
' the same origin in all three. Search dialogs return their picks through the shared
' codigos_Pesquisados value, and FormatarListaCodigos turns typed or picked code lists into comma
' lists for SQL.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.MercosMobile.Sincronizador

Public Class frmManutencaoTabelasContabeis


    ''' <summary>
    ''' InicializarObjetos runs first so every field and label is reset before the icons are loaded
    ''' from the main form's image list.
    ''' </summary>
    Private Sub frmManutencaoTabelasContabeis_Load(sender As Object, e As EventArgs) Handles Me.Load
        InicializarObjetos()

        CarregarIconeBotoes()
    End Sub

    Private Sub CamposMultiSelecaoValidação_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEntidade.KeyPress, txtFormaPagamento.KeyPress, txtCarteira.KeyPress, txtTabelaContabil.KeyPress, txtTipoDocumento.KeyPress,
        txtNovaTabelaContabil.KeyPress
        ' When the active control's whole text is not just ";", the typed key goes through
        ' NumerosD along with the control's current text, and the character code it returns
        ' replaces the key.
        If Not ActiveControl.Text = ";" Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        End If
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click

        ' Each case pairs a SQL builder with the table name that CarregarGrid uses both to fill
        ' the DataSet and as the BindingSource DataMember. Any other index runs no search.
        Select Case cmbOrigem.SelectedIndex
            Case 0
                CarregarGrid(GerarSqlPesquisaNotasVenda(), "TBL_NOTAS_FATURAMENTO")
            Case 1
                CarregarGrid(GerarSqlPesquisaOutrasNotas(), "TBL_NOTAS_EMITIDAS")
            Case 2
                CarregarGrid(GerarSqlPesquisaNotasCompra(), "TBL_COMPRAS_NOTAFISCAL_ENTRADA")
        End Select
    End Sub


    Private Sub cmbOrigem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOrigem.SelectedIndexChanged
        ' The grid is cleared on every origin change because RetornarSqlAtualizacao reads the
        ' current index, so rows loaded for one origin would otherwise be updated in another
        ' origin's table. The document type filter only fits the other notes query, which joins
        ' TBL_TIPO_DOCUMENTOS. For indexes 0 and 2 it is cleared so GerarSqlCondicao adds no
        ' CD_TIPODOCUMENTO condition.
        Select Case cmbOrigem.SelectedIndex
            Case 0, 2
                dgvDetalhamento.DataSource = Nothing
                txtTipoDocumento.Enabled = False
                btnTipoDocumento.Enabled = False

                txtTipoDocumento.Text = ""
                lblTipoDocumento.Text = ""
            Case 1
                dgvDetalhamento.DataSource = Nothing
                btnTipoDocumento.Enabled = True
                txtTipoDocumento.Enabled = True
        End Select
    End Sub

    Private Sub txtTipoDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoDocumento.Validating
        ' Validation never cancels here; it only fills the label beside the field, or shows the
        ' multiple-selection text when the field holds a list.
        BuscarNome(txtTipoDocumento, lblTipoDocumento, "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO", "DS_TIPODOCUMENTO")
    End Sub


    Private Sub txtEntidade_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidade.Validating
        BuscarNome(txtEntidade, lblEntidade, "TBL_ENTIDADES", "CD_ENTIDADE", "DS_ENTIDADE")
    End Sub

    Private Sub txtFormaPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamento.Validating
        BuscarNome(txtFormaPagamento, lblFormaPagamento, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO", "DS_FORMA_PAGAMENTO")
    End Sub

    Private Sub txtCarteira_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteira.Validating
        BuscarNome(txtCarteira, lblCarteira, "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA", "DS_CARTEIRA")
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaContabil.Validating
        BuscarNome(txtTabelaContabil, lblTabelaContabil, "TBL_CONTABIL_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "DS_TABELA_CONTABIL")
    End Sub

    Private Sub txtNovaTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtNovaTabelaContabil.Validating
        BuscarNome(txtNovaTabelaContabil, lblNovaTabelaContabil, "TBL_CONTABIL_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "DS_TABELA_CONTABIL")
    End Sub

    Private Sub CamposData_Validating(sender As Object, e As CancelEventArgs) Handles txtDataInicial.Validating, txtDataFinal.Validating
        ' Focus cannot leave a date box while its text fails validation, because GerarSqlCondicao
        ' pastes these texts straight into CONVERT with style 103.
        e.Cancel = Not FuncoesPraticagem.ValidarDataTextBox(sender, True)
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        ' The table name follows the current origin selection, so the information shown changes
        ' when the combo changes.
        Informacao_Tabelas(Me, RetornarNomeTabela(), "")
    End Sub


    Private Sub txtTipoDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoDocumento.KeyDown
        ' The shared Cd_Campo_Pesq key opens the same search dialog as the field's button.
        If e.KeyCode = Cd_Campo_Pesq Then btnTipoDocumento.PerformClick()
    End Sub

    Private Sub txtEntidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntidade.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnEntidade.PerformClick()
    End Sub

    Private Sub txtFormaPagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamento.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnFormaPagamento.PerformClick()
    End Sub

    Private Sub txtCarteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteira.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnCarteira.PerformClick()
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnTabelaContabil.PerformClick()
    End Sub

    Private Sub txtNovaTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNovaTabelaContabil.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnTabelaContabilAtualizar.PerformClick()
    End Sub
   
    Private Sub ProximoCampo_KeyPress(sender As Object, e As KeyEventArgs) Handles txtTipoDocumento.KeyDown, txtEntidade.KeyDown, txtFormaPagamento.KeyDown, txtCarteira.KeyDown,
            txtTabelaContabil.KeyDown, txtNovaTabelaContabil.KeyDown, txtDataInicial.KeyDown, txtDataFinal.KeyDown
        ' Enter is turned into a TAB so it moves to the next field. This handler runs alongside
        ' the per-field KeyDown handlers above, and SuppressKeyPress keeps Enter from reaching the
        ' KeyPress filter.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            e.SuppressKeyPress = True
        End If
    End Sub

#Region "-Botoes-"

    Private Sub btnExecutar_Click(sender As Object, e As EventArgs) Handles btnExecutar.Click
        Try
            ' Nothing runs without rows or exactly one new table code.
            Dim Nova_Tabela_Contabil As String = FormatarListaCodigos(txtNovaTabelaContabil.Text)
            If dgvDetalhamento.RowCount <= 0 OrElse String.IsNullOrEmpty(Nova_Tabela_Contabil) OrElse Nova_Tabela_Contabil.Contains(",") Then
                Exit Sub
            End If
            Dim i As Integer

            ' Each row is selected while it is processed and deselected afterwards. Only rows
            ' whose X_ATUALIZAR cell is True are sent, and the key comes from the row's "Código"
            ' cell, parsed as an Integer.
            For i = 0 To dgvDetalhamento.RowCount - 1
                dgvDetalhamento.Rows(i).Selected = True

                If dgvDetalhamento.Rows(i).Cells("X_ATUALIZAR").Value = True Then
                    ' Rows are updated one statement at a time. An exception partway through
                    ' leaves the earlier rows changed, jumps to the Catch and skips the refresh
                    ' below.
                    RepositorioBaseEmpresarial.ObterInstancia.Query(
                        RetornarSqlAtualizacao(Integer.Parse(dgvDetalhamento.Rows(i).Cells("Código").Value)))
                End If
                dgvDetalhamento.Rows(i).Selected = False
            Next
            ' The search is re-run with the same filters so the grid shows the new codes. If the
            ' table code filter excludes the new code, the updated rows drop out of the grid.
            btnPesquisar.PerformClick()
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod().Name),
                          Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btnTipoDocumento_Click(sender As Object, e As EventArgs) Handles btnTipoDocumento.Click
        Try
            ' Centra_Pesquisa shows the document type search. The picked codes come back in the
            ' shared codigos_Pesquisados value, and an empty value means nothing was picked.
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frmManutencaoTabelasContabeis", False, True)
            If Not String.IsNullOrEmpty(codigos_Pesquisados) Then
                txtTipoDocumento.Text = codigos_Pesquisados
                BuscarNome(txtTipoDocumento, lblTipoDocumento, "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO", "DS_TIPODOCUMENTO")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnEntidade_Click(sender As Object, e As EventArgs) Handles btnEntidade.Click
        Try
            Centra_Pesquisa(frm_PesqEntidades, "frmManutencaoTabelasContabeis", False, True)
            If Not String.IsNullOrEmpty(codigos_Pesquisados) Then
                txtEntidade.Text = codigos_Pesquisados
                BuscarNome(txtEntidade, lblEntidade, "TBL_ENTIDADES", "CD_ENTIDADE", "DS_ENTIDADE")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFormaPagamento_Click(sender As Object, e As EventArgs) Handles btnFormaPagamento.Click
        ' The dialog reads and writes these shared values, so they are set before it opens. The
        ' result is read back from codigos_Pesquisados once ShowDialog returns.
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Forma de Pagamento"
        parametros.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição", "DS_FORMA_PAGAMENTO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_FINANCEIRO_FORMAS_PAGAMENTO"
        ' The query also returns CD_TIPO_PAGAMENTO, but only the code and description columns are
        ' added to the dialog's grid.
        parametros.sqlPesquisa = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TIPO_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO "
        ' With multi-selection on, the result may be a semicolon-separated list, which BuscarNome
        ' then shows as a multiple selection.
        parametros.habilitaMultSelecao = True

        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        frmPesquisa.ShowDialog()

        If Not String.IsNullOrEmpty(codigos_Pesquisados) Then
            txtFormaPagamento.Text = codigos_Pesquisados
            BuscarNome(txtFormaPagamento, lblFormaPagamento, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO",
                       "DS_FORMA_PAGAMENTO")
        End If
    End Sub

    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        ' Same pattern as the payment form search: the shared values are set, a modal search opens
        ' with multi-selection on, and any returned codes fill the field and its label.
        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Carteira"
        parametros.AdicionarColunaGrid("Código", "CD_CARTEIRA", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição", "DS_CARTEIRA", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_FINANCEIRO_CARTEIRA"
        parametros.sqlPesquisa = "SELECT CD_CARTEIRA, DS_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA "
        parametros.habilitaMultSelecao = True

        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        frmPesquisa.ShowDialog()

        If Not String.IsNullOrEmpty(codigos_Pesquisados) Then
            txtCarteira.Text = codigos_Pesquisados
            BuscarNome(txtCarteira, lblCarteira, "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA", "DS_CARTEIRA")
        End If
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        ' The filter field accepts several table codes, so the search allows multi-selection.
        ChamarFormularioPesquisaTabelaContabil(True)

        If Not String.IsNullOrEmpty(codigos_Pesquisados) Then
            txtTabelaContabil.Text = codigos_Pesquisados
            BuscarNome(txtTabelaContabil, lblTabelaContabil, "TBL_CONTABIL_TABELA_CONTABIL", "CD_TABELA_CONTABIL",
                       "DS_TABELA_CONTABIL")
        End If
    End Sub

    Private Sub btnTabelaContabilAtualizar_Click(sender As Object, e As EventArgs) Handles btnTabelaContabilAtualizar.Click
        ' The new code must be a single value, because btnExecutar refuses a list, so this search
        ' is single-selection.
        ChamarFormularioPesquisaTabelaContabil(False)

        If SelecionouRegistroPesquisa Then
            ' The flag is reset as soon as it is read, so a later call that does not pick a record
            ' does not reuse this selection.
            SelecionouRegistroPesquisa = False
            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigos_Pesquisados, "TBL_CONTABIL_TABELA_CONTABIL", lblNovaTabelaContabil,
                                           txtNovaTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False) Then
                ' When the lookup returns True, the error marker on the new code field is cleared
                ' by passing an empty message.
                Provider_Erro(frm_Principal.ErrorProvider, txtNovaTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        InicializarObjetos()
    End Sub

    Private Sub btnTodos_Click(sender As Object, e As EventArgs) Handles btnTodos.Click
        ' Ticks the update checkbox on every loaded row. The Nenhum button below clears them all
        ' the same way.
        AtualizarGridCheckbox(True)
    End Sub

    Private Sub btnNenhum_Click(sender As Object, e As EventArgs) Handles btnNenhum.Click
        AtualizarGridCheckbox(False)
    End Sub

#End Region


    Private Sub CarregarIconeBotoes()
        ' Icons are taken by position from the main form's shared image list, so these indexes
        ' depend on that list's order.
        Me.btnExecutar.Image = frm_Principal.img_Menus.Images.Item(20)
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnPesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
        Me.btnSair.Image = frm_Principal.img_Menus.Images.Item(9)
        Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Me.btnTodos.Image = frm_Principal.img_Menus.Images.Item(58)
        Me.btnNenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Me.btnLimpar.Image = frm_Principal.img_Menus.Images.Item(23)
    End Sub

    Private Function RetornarNomeTabela() As String
        ' Uses the same index-to-table mapping as the search and update switches. An index outside
        ' 0 to 2 falls off the end and yields Nothing.
        Select Case cmbOrigem.SelectedIndex
            Case 0
                Return "TBL_NOTAS_FATURAMENTO"
            Case 1
                Return "TBL_NOTAS_EMITIDAS"
            Case 2
                Return "TBL_COMPRAS_NOTAFISCAL_ENTRADA"
        End Select

    End Function

#Region "-Métodos-"

    Public Function ChamarFormularioPesquisaTabelaContabil(multiSelecao As Boolean)
        ' Resets the shared result before the modal search opens. Callers read codigos_Pesquisados
        ' or SelecionouRegistroPesquisa after this returns, and its own return value is not used.
        codigos_Pesquisados = 0
        Dim p As ParametrosPesquisa = New ParametrosPesquisa

        p.tituloFormulario = "Pesquisa de Tabelas Contabeis"
        p.AdicionarColunaGrid("Código", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        p.AdicionarColunaGrid("Nome", "DS_TABELA_CONTABIL", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        p.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
        p.sqlPesquisa = "SELECT CD_TABELA_CONTABIL, DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL "
        p.habilitaMultSelecao = multiSelecao

        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(p, 0)
        frmPesquisa.ShowDialog()
    End Function

    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, ByVal nomeTabela As String, ByVal campoPesquisa As String,
                           ByVal campoPesquisaNome As String)
        ' Any semicolon marks a list, so no lookup is made and the label shows the
        ' multiple-selection text. For example, "3;7" shows "Seleção Multipla", while "3" looks up
        ' the description for code 3.
        If (campoCodigo.Text.Contains(";")) Then
            campoNome.Text = "Seleção Multipla"
        Else
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisaNome, campoPesquisa, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Setting index 0 fires SelectedIndexChanged only if the index changes. When it was already 0,
    ''' that handler does not run, so the document type button is disabled here as well.
    ''' </summary>
    Private Sub InicializarObjetos()
        'TEM 3 ITENS
        cmbOrigem.SelectedIndex = 0

        btnTipoDocumento.Enabled = False

        lblCarteira.Text = ""
        lblEntidade.Text = ""
        lblFormaPagamento.Text = ""
        lblNovaTabelaContabil.Text = ""
        lblTabelaContabil.Text = ""
        lblTipoDocumento.Text = ""

        txtCarteira.Text = ""
        txtEntidade.Text = ""
        txtFormaPagamento.Text = ""
        txtNovaTabelaContabil.Text = ""
        txtTabelaContabil.Text = ""
        txtTipoDocumento.Text = ""

        ' Both dates default to today, so a search right after opening or clearing covers only
        ' notes emitted on the current day.
        txtDataFinal.Text = DateTime.Now.ToString("dd/MM/yyyy")
        txtDataInicial.Text = DateTime.Now.ToString("dd/MM/yyyy")
    End Sub

    Private Sub CarregarGrid(sqlPesquisa As String, nomeTabela As String)
        Try
            ' DoEvents lets the status text repaint before the blocking query. If the query
            ' throws, the text stays on the waiting message.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim ds As New DataSet
            Dim bs As New BindingSource
            ' Set_Data_Pesquisa fills a DataTable named nomeTabela inside ds. The BindingSource's
            ' DataMember must use that same name, or the grid binds to nothing.
            Set_Data_Pesquisa(sqlPesquisa, ds, nomeTabela, 0)
            bs = New BindingSource With {
                .DataSource = ds,
                .DataMember = nomeTabela
            }
            ' The user's saved sort settings are applied to the BindingSource before it is bound,
            ' so the grid opens already ordered.
            Ordenar_Dados_Configuracao_Usuario(bs)
            Me.dgvDetalhamento.DataSource = bs

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, Reflection.MethodBase.GetCurrentMethod().Name),
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' All three SELECT builders return the same column aliases, so the grid layout fits every
    ''' origin. Here TipoDocumento is a blank literal because sales notes are not joined to document
    ''' types.
    ''' </summary>
    Private Function GerarSqlPesquisaNotasVenda() As String
        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO AS Codigo,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO AS Documento,")
        sql.AppendLine("       '' AS TipoDocumento,")
        sql.AppendLine("       TBL_ENTIDADES.DS_ENTIDADE AS Entidade,")
        sql.AppendLine("       TBL_ENDERECO_CIDADES.DS_CIDADE AS Cidade,")
        sql.AppendLine("       TBL_ENDERECO_CIDADES.DS_UF AS Estado,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO.VL_TOTAL AS ValorNota,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO.CD_TABELA_CONTABIL AS CodigoTabelaContabil,")
        sql.AppendLine("       TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL AS TabelaContabil")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO")
        ' The INNER JOINs drop notes whose customer or city row is missing. The LEFT JOIN keeps
        ' notes with no table code, whose TabelaContabil is then null.
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_NOTAS_FATURAMENTO.CD_TABELA_CONTABIL")
        sql.AppendLine(GerarSqlCondicao("TBL_NOTAS_FATURAMENTO"))
        ' The entity condition starts with AND because it follows the WHERE produced by
        ' GerarSqlCondicao. For example, "12; 40" gives "AND TBL_NOTAS_FATURAMENTO.CD_CLIENTE IN
        ' (12,40)".
        sql.AppendLine(If(String.IsNullOrEmpty(txtEntidade.Text), "", $"  AND TBL_NOTAS_FATURAMENTO.CD_CLIENTE IN ({FormatarListaCodigos(txtEntidade.Text)})"))

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Other issued notes are keyed by CD_NOTA. The INNER JOIN on TBL_TIPO_DOCUMENTOS means only
    ''' notes with a matching document type are listed.
    ''' </summary>
    Private Function GerarSqlPesquisaOutrasNotas() As String
        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT TBL_NOTAS_EMITIDAS.CD_NOTA AS Codigo,")
        sql.AppendLine("       TBL_NOTAS_EMITIDAS.NR_DOCUMENTO AS Documento,")
        sql.AppendLine("       TBL_TIPO_DOCUMENTOS.DS_TIPODOCUMENTO AS TipoDocumento,")
        sql.AppendLine("       TBL_ENTIDADES.DS_ENTIDADE AS Entidade,")
        sql.AppendLine("       TBL_ENDERECO_CIDADES.DS_CIDADE AS Cidade,")
        sql.AppendLine("       TBL_ENDERECO_CIDADES.DS_UF AS Estado,")
        sql.AppendLine("       TBL_NOTAS_EMITIDAS.VL_TOTAL AS ValorNota,")
        sql.AppendLine("       TBL_NOTAS_EMITIDAS.CD_TABELA_CONTABIL AS CodigoTabelaContabil,")
        sql.AppendLine("       TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL AS TabelaContabil")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        sql.AppendLine("INNER JOIN TBL_TIPO_DOCUMENTOS ON TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO = TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_EMITIDAS.CD_ENTIDADE")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_NOTAS_EMITIDAS.CD_TABELA_CONTABIL")
        sql.AppendLine(GerarSqlCondicao("TBL_NOTAS_EMITIDAS"))
        sql.AppendLine(
            If(String.IsNullOrEmpty(txtEntidade.Text), "", $"  AND TBL_NOTAS_EMITIDAS.CD_ENTIDADE IN ({FormatarListaCodigos(txtEntidade.Text)})"))

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Purchase entry notes are keyed by CD_ENTRADA, and the entity is the supplier in
    ''' CD_FORNECEDOR. That is also the column the entity filter targets.
    ''' </summary>
    Private Function GerarSqlPesquisaNotasCompra() As String
        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA AS Codigo,")
        sql.AppendLine("       TBL_COMPRAS_NOTAFISCAL_ENTRADA.NR_DOCUMENTO AS Documento,")
        sql.AppendLine("       '' AS TipoDocumento,")
        sql.AppendLine("       TBL_ENTIDADES.DS_ENTIDADE AS Entidade,")
        sql.AppendLine("       TBL_ENDERECO_CIDADES.DS_CIDADE AS Cidade,")
        sql.AppendLine("       TBL_ENDERECO_CIDADES.DS_UF AS Estado,")
        sql.AppendLine("       TBL_COMPRAS_NOTAFISCAL_ENTRADA.VL_TOTAL AS ValorNota,")
        sql.AppendLine("       TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_TABELA_CONTABIL AS CodigoTabelaContabil,")
        sql.AppendLine("       TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL AS TabelaContabil")
        sql.AppendLine("FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA")
        sql.AppendLine(
            "INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FORNECEDOR")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_TABELA_CONTABIL")
        sql.AppendLine(GerarSqlCondicao("TBL_COMPRAS_NOTAFISCAL_ENTRADA"))
        sql.AppendLine(
            If(
                String.IsNullOrEmpty(txtEntidade.Text), "",
                $"  AND TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FORNECEDOR IN ({FormatarListaCodigos(txtEntidade.Text)})"))

        Return sql.ToString()
    End Function

    Private Function GerarSqlCondicao(nomeTabela As String)
        Dim sql As StringBuilder = New StringBuilder

        ' BETWEEN includes both ends, and style 103 reads the texts as day/month/year. Single
        ' quotes are doubled so a stray quote cannot end the literal early.
        sql.AppendLine($"WHERE {nomeTabela}.DT_EMISSAO BETWEEN CONVERT(DATE, '{txtDataInicial.Text.Replace("'", "''")}', 103) AND CONVERT(DATE, '{txtDataFinal.Text.Replace("'", "''")}', 103)")
        ' Each optional filter is added only when its field is not empty; an empty field appends a
        ' blank line. Every column named here must exist in each table passed in. CD_TIPODOCUMENTO
        ' is only used when the field holds text, which the origin handler allows only for index
        ' 1.
        sql.AppendLine(
            If(String.IsNullOrEmpty(txtTipoDocumento.Text), "", $"  AND {nomeTabela}.CD_TIPODOCUMENTO IN ({FormatarListaCodigos(txtTipoDocumento.Text)})"))
        sql.AppendLine(
            If(
                String.IsNullOrEmpty(txtFormaPagamento.Text), "",
                $"  AND {nomeTabela}.CD_FORMA_PAGAMENTO IN ({FormatarListaCodigos(txtFormaPagamento.Text)})"))
        sql.AppendLine(If(String.IsNullOrEmpty(txtCarteira.Text), "", $"  AND {nomeTabela}.CD_CARTEIRA IN ({FormatarListaCodigos(txtCarteira.Text)})"))
        sql.AppendLine(
            If(
                String.IsNullOrEmpty(txtTabelaContabil.Text), "",
                $"  AND {nomeTabela}.CD_TABELA_CONTABIL IN ({FormatarListaCodigos(txtTabelaContabil.Text)})"))

        Return sql.ToString()
    End Function

    Private Function FormatarListaCodigos(texto As String) As String
        Dim codigos As New List(Of String)
        ' Splits on both ";" and ",", trims each piece and keeps only pieces that parse as Long.
        ' Each kept number is re-rendered, so " 5;abc; 007 ,9" becomes "5,7,9". Empty input, or
        ' input with no numbers, gives an empty string, so only parsed numbers reach the generated
        ' IN lists and SET values.
        For Each item As String In texto.Split(New Char() {";"c, ","c})
            Dim codigo As Long
            If Long.TryParse(item.Trim(), codigo) Then codigos.Add(codigo.ToString())
        Next
        Return String.Join(",", codigos)
    End Function

    Private Function RetornarSqlAtualizacao(codigosAtualizar As Integer) As String
        ' The parameter is one grid row's key. The key column in each WHERE clause matches the
        ' column aliased as Codigo in that origin's SELECT, and the new code is formatted again,
        ' after btnExecutar has checked that it is a single number.
        Select Case cmbOrigem.SelectedIndex
            Case 0
                Return _
                    $"UPDATE TBL_NOTAS_FATURAMENTO SET CD_TABELA_CONTABIL = {FormatarListaCodigos(txtNovaTabelaContabil.Text)} WHERE CD_LANCAMENTO = {codigosAtualizar} "
            Case 1
                Return $"UPDATE TBL_NOTAS_EMITIDAS SET CD_TABELA_CONTABIL = {FormatarListaCodigos(txtNovaTabelaContabil.Text)} WHERE CD_NOTA = {codigosAtualizar} "
            Case 2
                Return _
                    $"UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_TABELA_CONTABIL = {FormatarListaCodigos(txtNovaTabelaContabil.Text)} WHERE CD_ENTRADA = {codigosAtualizar} "
        End Select
    End Function

    Private Sub AtualizarGridCheckbox(valor As Boolean)
        Try
            ' With no rows loaded there is nothing to tick, so the method returns at once.
            If dgvDetalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            Dim i As Integer

            For i = 0 To dgvDetalhamento.RowCount - 1
                ' Writes straight to the cell, so the change shows at once and is what btnExecutar
                ' reads when it decides which rows to update.
                dgvDetalhamento.Rows(i).Cells("X_ATUALIZAR").Value = valor
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub dgvDetalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDetalhamento.CellContentClick
        ' Only clicks on the checkbox column are handled. The current row's value is flipped by
        ' hand, so the cell holds the new state as soon as it is clicked, before the edit is
        ' committed.
        If dgvDetalhamento.Columns(e.ColumnIndex).Name = "X_ATUALIZAR" Then
            If dgvDetalhamento.CurrentRow.Cells("X_ATUALIZAR").Value = False Then
                dgvDetalhamento.CurrentRow.Cells("X_ATUALIZAR").Value = True
            ElseIf dgvDetalhamento.CurrentRow.Cells("X_ATUALIZAR").Value = True Then
                dgvDetalhamento.CurrentRow.Cells("X_ATUALIZAR").Value = False
            End If
        End If
    End Sub
End Class
