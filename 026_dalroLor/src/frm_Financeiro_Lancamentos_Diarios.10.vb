' Code for the daily-postings form that fetches a currency quote, resolves codes typed into lookup
' boxes, and converts foreign-currency amounts into entry and exit values. The service-order and
' accounting-table lookups share one pattern: GotFocus and LostFocus go to ComFocus and SemFocus,
' KeyPress filters characters through Numeros, and the Cd_Campo_Pesq key opens the same search as
' the button. Their Validating handler queries the database, writes a description into the
' matching label, and cancels validation when the code is not found. The cash box has its own
' search, validation and key filter. Search and register forms are opened after setting the shared
' globals frm_Nome and Codigo_Pesquisado. Entry and exit values are always the foreign amount
' times txt_VlCotacao, recalculated whenever the quote or either foreign amount is validated.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form


#Region "Declaração de variáveis"

#End Region

#Region "Funções"

    ''' <summary>
    ''' Gets the newest positive quote of the currency in txt_Moeda and writes it to txt_VlCotacao.
    ''' It uses 1 when none exists, so converted values then equal the foreign amounts.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()

        Try

            ' A non-numeric currency code disables the foreign-amount boxes and labels, and the
            ' method returns just below.
            If IsNumeric(txt_Moeda.Text) = False Then
                txtVlTituloMoedaEntrada.Enabled = False
                txtVlTituloMoedaSaida.Enabled = False
                lablVlTituloMoedaEntrada.Enabled = False
                lablVlTituloMoedaSaida.Enabled = False
            End If

            If IsNumeric(txt_Moeda.Text) = False Then
                Exit Sub
            End If


            ' With an invalid posting date the method returns before the enable block, so the
            ' boxes keep whatever enabled state they already had. The date only gates the lookup;
            ' the quote chosen is the newest by DT_COTACAO.
            If IsDate(txt_DtLancamento.Text) = False Then
                Exit Sub
            End If

            txtVlTituloMoedaEntrada.Enabled = True
            txtVlTituloMoedaSaida.Enabled = True
            lablVlTituloMoedaEntrada.Enabled = True
            lablVlTituloMoedaSaida.Enabled = True


            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            ' Lets the status bar repaint before the database calls block the UI thread.
            Application.DoEvents()

            ' The count runs first so the single-value read only happens when a row with
            ' VL_COTACAO > 0 exists. The currency code is concatenated into the filter and reaches
            ' here only as numeric text.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                txt_VlCotacao.Text = 1
            End If

            ' Runs again because txt_VlCotacao has just changed.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region

#Region "Ordem_Servico"

    Private Sub txt_Ordem_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Servico.GotFocus
        Call ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ordem_Servico.LostFocus
        Call SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Servico.KeyDown

        Try

            ' The search key behaves like clicking the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Ordem_Servico_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Leaving the box unchanged at txt_DescCampo skips the lookup. Non-numeric text, such as an
    ''' empty box, clears the label and error and lets focus leave.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Servico.Validating

        Try
            If txt_Ordem_Servico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Ordem_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count; a
                    ' server-side forward-only cursor would report -1 and break the not-found
                    ' test.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_CLIENTE, DT_EMISSAO FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORDEM = " & txt_Ordem_Servico.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid order code or
                        ' non-numeric text is entered.
                        e.Cancel = True
                    Else
                        ' Only the issue date is shown, although CD_CLIENTE is also selected.
                        lbl_Ordem_Servico.Text = .Fields("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Closed before the reference is released, on both the found and not-found
                    ' paths.
                    .Close()
                End With

                Rst = Nothing

            Else
                lbl_Ordem_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ordem_Servico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ordem_Servico.Click

        Try
            ' The shared frm_Nome is set to this form's name before the service-order search
            ' opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the service-order register. Codigo_Pesquisado is set only for numeric text; otherwise
    ''' it keeps whatever value it held before.
    ''' </summary>
    Private Sub lkb_Ordem_Servico_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Ordem_Servico.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Ordem_Servico.Text) = True Then
            Codigo_Pesquisado = CLng(txt_Ordem_Servico.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

    End Sub

#End Region

#Region "Tabela Contabil"

    Private Sub btn_TabelaContabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click

        Try
            ' The suffix separates this lookup from the other searches on this form, which set
            ' frm_Nome to plain Me.Name.
            frm_Nome = Me.Name & "_Tabela_Contabil"
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Lancamentos_Diarios", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        Call SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_TabelaContabil_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_TabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating

        Try
            If txt_TabelaContabil.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TabelaContabil.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only accounting tables with NR_METODO_USO_MULTIPLA_CONTABILIZACAO equal to 0
                    ' or 2 are accepted; an existing code with any other value is reported as not
                    ' found.
                    Sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text &
                          " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 2)"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                lbl_TabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Returns CD_ORIGEM_DADOS for a posting code. Single quotes are doubled so the code stays one
    ''' SQL string literal: O'1 becomes 'O''1'.
    ''' </summary>
    Private Function BuscarOrigemLancamento(codigoLancamento As String) As String
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT CD_ORIGEM_DADOS FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = '{Replace(codigoLancamento, "'", "''")}'")
    End Function

#End Region


#Region "Caixa"

    ''' <summary>
    ''' Validation never cancels here. For numeric text, BuscaNomePesquisaSecundaria fills lblCaixa,
    ''' which is then overwritten with the repository description of the cash box.
    ''' </summary>
    Private Sub txtCaixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCaixa.Validating

        If IsNumeric(txtCaixa.Text) Then
            BuscaNomePesquisaSecundaria(txtCaixa.Text, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO", "", True, False)
            lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
        Else
            lblCaixa.Text = ""
        End If
    End Sub

    Private Sub btnCaixa_Click(sender As Object, e As EventArgs) Handles btnCaixa.Click

        frm_Nome = Me.Name

        ' Reset so that closing the dialog without choosing leaves 0, and the > 0 test below skips
        ' the update.
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Caixa"
        parametros.AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Operador", "DS_USUARIO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Data de Abertura", "DT_ABERTURA", False, 300, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Data de Fechamento", "DT_FECHAMENTO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_FINANCEIRO_HISTORICO_CAIXA"
        ' The LEFT JOIN keeps cash boxes whose CD_USUARIO matches no user; their operator column
        ' comes back null.
        parametros.sqlPesquisa = "SELECT CAIXA.CD_CODIGO, USUARIO.CD_USUARIO, USUARIO.DS_USUARIO, CAIXA.DT_ABERTURA, CAIXA.DT_FECHAMENTO FROM TBL_FINANCEIRO_HISTORICO_CAIXA CAIXA LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = CAIXA.CD_USUARIO"
        Dim form As New frmPesquisaPadraoPraticagem(parametros, 0)

        form.ShowDialog()

        If Codigo_Pesquisado > 0 Then
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO", "", True, False)
            ' The description replaces the label only when the lookup left numeric text in it; the
            ' lookup column is CD_USUARIO.
            If IsNumeric(lblCaixa.Text) Then
                lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each call builds a new FinanceiroRepositorio over the shared base instance and returns
    ''' Descricao of the cash box found.
    ''' </summary>
    Private Function ObterDescricaoCaixa(codigoCaixa As String) As String
        Dim repositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia())

        Return repositorio.ObterCaixaPessoaSelecionado(codigoCaixa).Descricao
    End Function

    Private Sub txtCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCaixa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnCaixa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCaixa.KeyPress
        ' Same character filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region


#Region "Calculo da cotação entre as moedas"


    ''' <summary>
    ''' Recomputes both converted values from the quote. Example: a foreign entry of 100,00 with
    ''' quote 5,25 gives 525, written to txt_VlEntrada and formatted by Formata_Campos.
    ''' </summary>
    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating

        Try

            ' Both values are zeroed first, so a quote left at txt_DescCampo or non-numeric text
            ' leaves them at 0,00 instead of stale results.
            txt_VlEntrada.Text = "0,00"
            txt_VlSaida.Text = "0,00"

            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            If IsNumeric(txtVlTituloMoedaEntrada.Text) AndAlso
                IsNumeric(txt_VlCotacao.Text) Then
                ' The Double product is written back as text in the current culture and normalised
                ' by the Formata_Campos call below.
                txt_VlEntrada.Text = CType(txtVlTituloMoedaEntrada.Text, Double) * CType(txt_VlCotacao.Text, Double)
            End If

            ' Each side is computed independently; a non-numeric foreign exit amount leaves
            ' txt_VlSaida at 0,00 even when the entry side converts.
            If IsNumeric(txtVlTituloMoedaSaida.Text) AndAlso
             IsNumeric(txt_VlCotacao.Text) Then
                txt_VlSaida.Text = CType(txtVlTituloMoedaSaida.Text, Double) * CType(txt_VlCotacao.Text, Double)

            End If

            Call Formata_Campos()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Recomputes only the entry side when its foreign amount changes. "Standard" gives two
    ''' decimals with group separators in the current culture, so 1234,5 becomes 1.234,50 under a
    ''' comma-decimal culture.
    ''' </summary>
    Private Sub txtVlTituloMoedaEntrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVlTituloMoedaEntrada.Validating
        txt_VlEntrada.Text = Format(txt_VlEntrada.Text, "Standard")
        txtVlTituloMoedaEntrada.Text = Format(txtVlTituloMoedaEntrada.Text, "Standard")

        If IsNumeric(txtVlTituloMoedaEntrada.Text) AndAlso
           IsNumeric(txt_VlCotacao.Text) Then

            ' Example: 10,00 × quote 4,5 gives 45, shown as 45,00. With a non-numeric quote the
            ' value formatted above stays as it was.
            txt_VlEntrada.Text = Format(CType(txtVlTituloMoedaEntrada.Text, Double) * CType(txt_VlCotacao.Text, Double), "Standard")

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the entry handler for the exit side: formats txt_VlSaida and the foreign amount,
    ''' then replaces txt_VlSaida with amount times quote when both are numeric.
    ''' </summary>
    Private Sub txtVlTituloMoedaSaida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVlTituloMoedaSaida.Validating

        txt_VlSaida.Text = Format(txt_VlSaida.Text, "Standard")
        txtVlTituloMoedaSaida.Text = Format(txtVlTituloMoedaSaida.Text, "Standard")

        If IsNumeric(txtVlTituloMoedaSaida.Text) AndAlso
           IsNumeric(txt_VlCotacao.Text) Then

            txt_VlSaida.Text = Format(CType(txtVlTituloMoedaSaida.Text, Double) * CType(txt_VlCotacao.Text, Double), "Standard")

        End If

    End Sub

#End Region

End Class
