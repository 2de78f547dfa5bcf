' Fills the history tabs of a counter-quote form with data for the customer code typed in
' txt_Cliente: recent quotes, that customer's quotes and their items, last invoices, receivables,
' and credit-limit history and balance. Each loader returns early when tab_Principal is hidden or
' its key is unusable. It then builds a SELECT by concatenating the key, runs it through
' Set_Data_Pesquisa into a new DataSet, and binds the table of the same name to a grid through a
' new BindingSource. tab_Principal_Click picks the loader from the selected tab's caption, and
' btn_Historico_Click shows or hides the panel. The price-table box checks a typed code against
' active price tables and shows the description or an error flag.
Imports Mivorio.Business
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the customer's most recent quotes, newest first, capped by the row count from
    ''' Funcoes.RetornarConfiguracaoRegistrosPesquisar. For example, a setting of 50 and Cod_Cliente
    ''' "123" gives "SELECT top 50 ... WHERE (CD_ENTIDADE = 123) ORDER BY DT_EMISSAO DESC".
    ''' </summary>
    Private Sub Carrega_Grid_Ultimos_Orcamentos(ByVal Cod_Cliente As String)

        Try

            ' A code that is empty or not numeric returns at once and leaves the grid as it was,
            ' so the concatenated WHERE clause is not built from text.
            If IsNumeric(Cod_Cliente) = False Then

                Exit Sub

            End If

            ' While the history panel is hidden no query runs; the data is fetched when a tab is
            ' clicked with the panel visible.
            If tab_Principal.Visible = False Then

                Exit Sub

            End If

            Dim _Dts_Histo_Compras As New DataSet
            Dim _Bts_Histo_Compras As New BindingSource

            Dim _Comando As String = ""

            ' String.Format fills only the TOP count, and the customer code is appended after the
            ' call, so {0} is the only placeholder in the format string.
            _Comando = String.Format("SELECT top {0} DS_MATERIAL, DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO FROM DBO.SEL_ORCAMENTOS_ULTIMOS_ORCAMENTOS WHERE (CD_ENTIDADE = ", Funcoes.RetornarConfiguracaoRegistrosPesquisar) &
                                    Cod_Cliente &
                                    ") " &
                                    "ORDER BY DT_EMISSAO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimos Orçamentos."
            ' DoEvents lets the status bar repaint with the waiting message before the query
            ' blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)
            ' The table name passed here must match the one read back by Tables(...) below; if
            ' they differ, Tables returns Nothing, reading TableName throws, and the Catch reports
            ' the error.
            Set_Data_Pesquisa(_Comando, _Dts_Histo_Compras, "SEL_ORCAMENTOS_ULTIMOS_ORCAMENTOS", 0)

            _Bts_Histo_Compras.DataSource = _Dts_Histo_Compras
            _Bts_Histo_Compras.DataMember = _Dts_Histo_Compras.Tables("SEL_ORCAMENTOS_ULTIMOS_ORCAMENTOS").TableName
            dgv_Ultimos_Orcamentos.DataSource = _Bts_Histo_Compras

            If dgv_Ultimos_Orcamentos.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' Selecting row 0 highlights the newest quote, because of the DESC ordering.
                dgv_Ultimos_Orcamentos.Rows(0).Selected = True

            End If

            Loading_Fim(False)

            _Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Lists every quote of the customer in txt_Cliente (CD_ORCAMENTO &gt; 0), newest first, in
    ''' dgv_Orcamentos_Clientes. The code is read from the text box, not passed in.
    ''' </summary>
    Private Sub Pesquisar_Orcamentos_Clientes()

        Try

            If tab_Principal.Visible = False Then

                Exit Sub

            End If

            If IsNumeric(txt_Cliente.Text) = False Then

                Exit Sub

            End If

            Dim _Comando As String = ""
            Dim _Filtro As String = ""
            Dim _Dts_Bordero_Itens As New DataSet
            Dim _Bts_Bordero_Itens As New BindingSource

            _Filtro = "(CD_ORCAMENTO > 0)" &
                    " AND " &
                    "(CD_ENTIDADE = " & txt_Cliente.Text & ")"

            _Comando = "SELECT CD_ORCAMENTO, CD_FILIAL, CD_STATUS, DS_STATUS, DT_EMISSAO, DS_CLASSIFICACAO, " &
                        "CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL " &
                        "FROM DBO.SEL_ORCAMENTOS " &
                        "WHERE (" & _Filtro & ") ORDER BY DT_EMISSAO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)
            Set_Data_Pesquisa(_Comando, _Dts_Bordero_Itens, "SEL_ORCAMENTOS", 0)

            _Bts_Bordero_Itens.DataSource = _Dts_Bordero_Itens
            _Bts_Bordero_Itens.DataMember = _Dts_Bordero_Itens.Tables("SEL_ORCAMENTOS").TableName

            dgv_Orcamentos_Clientes.DataSource = _Bts_Bordero_Itens

            ' With rows, focus moves to the grid so a quote can be clicked to load its items. With
            ' none, Pesquisar_Orcamentos_Itens returns at its own RowCount guard, so the items
            ' grid is not reloaded.
            If dgv_Orcamentos_Clientes.RowCount > 0 Then

                dgv_Orcamentos_Clientes.Focus()

            Else

                Pesquisar_Orcamentos_Itens()

            End If

            Loading_Fim(False)

            _Filtro = String.Empty
            _Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Any click on the quotes grid reloads the items for its current row; the row-count check
    ''' avoids running the item search on an empty grid.
    ''' </summary>
    Private Sub dgv_Pedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Orcamentos_Clientes.Click

        If dgv_Orcamentos_Clientes.RowCount > 0 Then

            Pesquisar_Orcamentos_Itens()

        End If

    End Sub

    ''' <summary>
    ''' Loads the items of the quote in the current row of dgv_Orcamentos_Clientes into
    ''' dgv_Pedidos_Itens, ordered by CD_ITEM. For example, a current row with CD_ORCAMENTO 4711
    ''' gives "WHERE ((CD_ORCAMENTO = 4711))".
    ''' </summary>
    Private Sub Pesquisar_Orcamentos_Itens()

        Try

            ' CurrentRow is read below, so an empty grid must stop here before the filter is
            ' built.
            If dgv_Orcamentos_Clientes.RowCount <= 0 Then

                Exit Sub

            End If

            If tab_Principal.Visible = False Then

                Exit Sub

            End If

            Dim _Comando As String = ""
            Dim _Filtro As String = ""
            Dim _Dts_Bordero_Itens As New DataSet
            Dim _Bts_Bordero_Itens As New BindingSource

            ' The cell value is concatenated as is, so the CD_ORCAMENTO column must be present in
            ' the grid, which the SELECT in Pesquisar_Orcamentos_Clientes provides.
            _Filtro = "(CD_ORCAMENTO = " & dgv_Orcamentos_Clientes.CurrentRow.Cells("CD_ORCAMENTO").Value & ")"

            _Comando = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL " &
                        "FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (" & _Filtro & ")" &
                        " ORDER BY CD_ITEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."

            Loading_Inicia(False)
            Set_Data_Pesquisa(_Comando, _Dts_Bordero_Itens, "TBL_ORCAMENTOS_ITENS", 0)

            _Bts_Bordero_Itens.DataSource = _Dts_Bordero_Itens
            _Bts_Bordero_Itens.DataMember = _Dts_Bordero_Itens.Tables("TBL_ORCAMENTOS_ITENS").TableName

            dgv_Pedidos_Itens.DataSource = _Bts_Bordero_Itens

            Loading_Fim(False)

            _Filtro = String.Empty
            _Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the customer's credit-limit change history (date, login, new and previous limit) in
    ''' ascending CD_HISTORICO order into dgv_Historico_Alteracoes.
    ''' </summary>
    Private Sub Carrega_Grid_Limite_Credito(ByVal Cod_Cliente As String)

        Try

            If IsNumeric(Cod_Cliente) = False Then

                Exit Sub

            End If

            If tab_Principal.Visible = False Then

                Exit Sub

            End If

            Dim _Comando As String = ""
            Dim _Dts_Histo_Compras As New DataSet
            Dim _Bts_Histo_Compras As New BindingSource

            _Comando = "SELECT DT_CADASTRO, DS_LOGIN, VL_LIMITE_ATUAL, VL_LIMITE_ANTERIOR " &
                    "FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO " &
                    "WHERE (CD_ENTIDADE = " & Cod_Cliente & ") ORDER BY CD_HISTORICO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(_Comando, _Dts_Histo_Compras, "SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO", 0)

            _Bts_Histo_Compras.DataSource = _Dts_Histo_Compras
            _Bts_Histo_Compras.DataMember = _Dts_Histo_Compras.Tables("SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO").TableName
            dgv_Historico_Alteracoes.DataSource = _Bts_Histo_Compras

            If dgv_Historico_Alteracoes.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' The first row is selected only when the query returned something; an empty
                ' result just sets the status text.
                dgv_Historico_Alteracoes.Rows(0).Selected = True

            End If

            Loading_Fim(False)

            _Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Public, so other code can refresh the receivables grid for a given customer. It lists titles
    ''' with an open balance (VL_SALDO &gt; 0) for the shared Codigo_Empresa and Codigo_Filial and
    ''' the given customer.
    ''' </summary>
    Public Sub Contas_AReceber(ByVal Cod_Cliente As String)

        Try

            If IsNumeric(Cod_Cliente) = False Then

                Exit Sub

            End If

            If tab_Principal.Visible = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            ' While Verifica_ErrorProvider reports a flagged field on this form, the load is
            ' refused with a warning and Seta_Foco_Erro is called, so receivables are never shown
            ' next to unvalidated input.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            Else

                Dim Rst_Totais As ADODB.Recordset
                Dim _Comando As String = ""
                Dim _Filtro As String = ""
                Dim _Dts_Titulo_AReceber As New DataSet
                Dim _Bts_Titulo_AReceber As New BindingSource

                _Filtro = "(CD_LANCAMENTO > 0)"

                ' Busca_DataHora_Servidor(1) is formatted as yyyy-MM-dd and read back with CONVERT
                ' style 102, so the date text does not depend on the client's regional settings.
                _Filtro = _Filtro & " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
                ' Each AND clause narrows the filter further. For company 1, branch 2 and customer
                ' 123 it ends with "AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2) AND (CD_CLIENTE =
                ' 123)".
                _Filtro = _Filtro & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                _Filtro = _Filtro & " AND (CD_FILIAL = " & Codigo_Filial & ")"
                _Filtro = _Filtro & " AND (CD_CLIENTE = " & Cod_Cliente & ")"

                Rst_Totais = New ADODB.Recordset

                Loading_Inicia(False)

                _Dts_Titulo_AReceber.Clear()

                Set_Data_Pesquisa("SELECT CD_LANCAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_PARCELA, DT_VENCIMENTO, " &
                                         "VL_PARCELA, VL_SALDO, CD_NOTA_FATURAMENTO " &
                                         "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA " &
                                         "WHERE (" & _Filtro & ")", _Dts_Titulo_AReceber, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", 0)

                _Bts_Titulo_AReceber.DataSource = _Dts_Titulo_AReceber
                _Bts_Titulo_AReceber.DataMember = _Dts_Titulo_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName
                dgv_Contas_AReceber.DataSource = _Bts_Titulo_AReceber

                Loading_Fim(False)

                ' Formata_Campos is called only after the grid has been bound and the loading
                ' indicator ended.
                Call Formata_Campos()

                _Comando = String.Empty

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Loads the last invoices for the customer in txt_Cliente. When Nr_Registro_Ultimas_Vendas is
    ''' zero or less, it returns all of the customer's rows for any material. Otherwise it returns
    ''' the top N rows for Cod_Produto as well. For example, N = 5, product 88 and customer 123 give
    ''' "SELECT TOP 5 * ... WHERE (CD_MATERIAL = 88) AND (CD_ENTIDADE = 123)".
    ''' </summary>
    Private Sub Carrega_Grid_Ultima_Venda(ByVal Cod_Produto As String)

        Try

            If IsNumeric(Cod_Produto) = False Then

                Exit Sub

            End If

            If tab_Principal.Visible = False Then

                Exit Sub

            End If

            Dim _Comando As String = ""
            Dim _Dts_Ultima_Venda As New DataSet
            Dim _Bts_Ultima_Venda As New BindingSource

            ' The two branches differ in both the row limit and the material filter, so a
            ' non-positive setting widens the result to every material.
            If Nr_Registro_Ultimas_Vendas <= 0 Then

                _Comando = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS " &
                        "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") ORDER BY DT_EMISSAO DESC"

            Else

                _Comando = "SELECT TOP " & Nr_Registro_Ultimas_Vendas & " * FROM DBO.SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS " &
                        "WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_ENTIDADE = " & txt_Cliente.Text & ") ORDER BY DT_EMISSAO DESC"

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Última Compra."

            Application.DoEvents()

            Set_Data_Pesquisa(_Comando, _Dts_Ultima_Venda, "SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS", 0)

            _Bts_Ultima_Venda.DataSource = _Dts_Ultima_Venda
            _Bts_Ultima_Venda.DataMember = _Dts_Ultima_Venda.Tables("SEL_NOTAS_FATURAMENTO_ULTIMAS_VENDAS").TableName
            dgv_UltimaVenda.DataSource = _Bts_Ultima_Venda

            If dgv_UltimaVenda.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                dgv_UltimaVenda.Rows(0).Selected = True

            End If

            _Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#Region " TAB_PRINCIPAL "
    ''' <summary>
    ''' Dispatches on the selected tab's caption text, so the captions must match these literals
    ''' exactly, accents included. A tab whose caption matches no Case does nothing.
    ''' </summary>
    Private Sub tab_Principal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Principal.Click

        Try

            Select Case tab_Principal.SelectedTab.Text

                Case "Últimos Orçamentos"

                    Carrega_Grid_Ultimos_Orcamentos(txt_Cliente.Text)

                Case "Últimos Orç. do Cliente"

                    Pesquisar_Orcamentos_Clientes()

                Case "Últimas NF"

                    Carrega_Grid_Ultima_Venda(txt_Cliente.Text)

                Case "Observações"

                    ' The Observations tab reads DS_COMENTARIO and DS_OBS from TBL_ENTIDADES for
                    ' the customer; a non-numeric code clears both boxes instead of querying.
                    If IsNumeric(txt_Cliente.Text) = True Then

                        ed_Comentarios.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                          "DS_COMENTARIO", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                        ed_OBSCliente.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                          "DS_OBS", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
                    Else

                        ed_Comentarios.Text = ""
                        ed_OBSCliente.Text = ""

                    End If

                Case "Contas Receber"

                    Call Contas_AReceber(txt_Cliente.Text)

                Case "Limite Crédito"

                    ' The history grid is loaded first; the limit value and balance below are
                    ' filled separately and only for a numeric customer code.
                    Carrega_Grid_Limite_Credito(txt_Cliente.Text)

                    If IsNumeric(txt_Cliente.Text) = True Then

                        ed_VlLimite_Credito.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                          "VL_LIMITE", "SEL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                        Dim Rst_Lim_Cred As New ADODB.Recordset
                        Dim _Comando As String = ""

                        With Rst_Lim_Cred
                            .ActiveConnection = CnBanco
                            ' A client-side cursor is used so that RecordCount holds the real row
                            ' count; the check below depends on it.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' Per customer, credits and debits from TBL_ENTIDADES_LIMITE_CREDITO are
                        ' summed, with ISNULL turning no movements into 0, and VL_SALDO = credits
                        ' - debits + VL_LIMITE. For example, limit 1000, credits 200 and debits
                        ' 500 give 700. The LEFT OUTER JOIN keeps a customer with no movements,
                        ' whose balance is then just the limit. HAVING keeps only the requested
                        ' customer after grouping.
                        _Comando = "SELECT dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE, ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_CREDITO), 0) AS VL_CREDITO, " &
                            "ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_DEBITO), 0) AS VL_DEBITO, " &
                            "ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_CREDITO), 0) - ISNULL(SUM(dbo.TBL_ENTIDADES_LIMITE_CREDITO.VL_DEBITO), 0) " &
                            "+ dbo.TBL_ANALISE_CREDITO.VL_LIMITE AS VL_SALDO, dbo.TBL_ANALISE_CREDITO.VL_LIMITE " &
                            "FROM dbo.TBL_ANALISE_CREDITO LEFT OUTER JOIN " &
                            "dbo.TBL_ENTIDADES_LIMITE_CREDITO ON dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE = " &
                            "dbo.TBL_ENTIDADES_LIMITE_CREDITO.CD_ENTIDADE " &
                            "GROUP BY dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE, dbo.TBL_ANALISE_CREDITO.VL_LIMITE " &
                            "HAVING (dbo.TBL_ANALISE_CREDITO.CD_ENTIDADE = " & txt_Cliente.Text & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Lim_Cred, _Comando)

                        _Comando = String.Empty

                        ' No row means the customer has no TBL_ANALISE_CREDITO record; the balance
                        ' then shows "0,00", written with a comma decimal separator like the other
                        ' defaults here.
                        If Rst_Lim_Cred.RecordCount > 0 Then

                            ed_VlSaldo_Limite_Credito.Text = Rst_Lim_Cred.Fields("VL_SALDO").Value

                        Else

                            ed_VlSaldo_Limite_Credito.Text = "0,00"

                        End If

                        Rst_Lim_Cred.Close()

                        Rst_Lim_Cred = Nothing

                    Else

                        ed_VlLimite_Credito.Text = "0,00"
                        ed_VlSaldo_Limite_Credito.Text = "0,00"

                    End If

            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the history panel. Because every loader exits while tab_Principal is hidden, hiding
    ''' it stops all history queries, and showing it loads nothing until a tab is clicked.
    ''' </summary>
    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click

        Try

            If tab_Principal.Visible = True Then

                tab_Principal.Visible = False

            Else

                tab_Principal.Visible = True

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " TXT_TABELA_PRECO_ "
    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus

        ' GotFocus and LostFocus pass the box to the shared ComFocus and SemFocus helpers; only
        ' GotFocus supplies the hint text.
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)

    End Sub
    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus

        SemFocus(Me, txt_Tabela_Preco, 1)

    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try

            ' Pressing the key stored in Cd_Campo_Pesq opens the price-table lookup by calling the
            ' button handler directly, which ignores its arguments.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Tabela_Preco_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress

        ' Each typed character is replaced by the character whose code Numeros returns for it, so
        ' that helper decides which keystrokes reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try

            ' When the text equals txt_DescCampo, validation is skipped entirely and neither the
            ' label nor the error flag changes.
            If txt_Tabela_Preco.Text <> txt_DescCampo Then

                If IsNumeric(txt_Tabela_Preco.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                    Application.DoEvents()

                    Dim Rst_Wk As New ADODB.Recordset
                    Dim _Comando As String

                    With Rst_Wk
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' Only active price tables (X_ATIVO = 1) match, so an inactive code is treated
                    ' the same as an unknown one.
                    _Comando = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _
                                           Rst_Wk, _Comando)

                    _Comando = String.Empty

                    If Rst_Wk.RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box until it holds a valid
                        ' active code or non-numeric text; clearing the field takes the other
                        ' branch and releases it.
                        e.Cancel = True

                    Else

                        lbl_Tabela_Preco_Cabecalho.Text = Rst_Wk.Fields("DS_TABELA_PRECO").Value
                        ' On success the same helper is called with an empty message, as in the
                        ' non-numeric branch.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    Rst_Wk.Close()

                    Rst_Wk = Nothing

                Else

                    ' Non-numeric or empty text clears both the description label and the error
                    ' flag without querying.
                    lbl_Tabela_Preco_Cabecalho.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause and is reached through the KeyDown handler. It stores this form's name
    ''' in the shared frm_Nome before Centra_Pesquisa opens frm_PesqTabela_Preco.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
