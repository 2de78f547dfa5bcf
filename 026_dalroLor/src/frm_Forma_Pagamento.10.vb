' Handles the editing events of a payment-method form: it filters keystrokes, shows focus hints,
' opens search dialogs, checks typed codes against the database and keeps paired combo boxes from
' both being set to 1. Each lookup field works the same way. Pressing the configured search key
' forwards to the field's button handler, which sets the shared frm_Nome and opens a search form.
' Validating then checks the code, fills the description label and cancels the focus change when
' nothing matches. Branch links are kept as a semicolon-separated list in txtFilial, which
' BuscarFiliaisFormaPagamento reads and VincularFiliaisFormaPagamento writes back by deleting and
' re-inserting rows. Most handlers send exceptions to Trata_Erros with the handler's name
' appended.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------
    'ROTINA PARA PESQUISA DE MOEDA
    '------------------------------------------------------------------------------------------
    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The pressed key is compared with the configured search key, and the KeyEventArgs is
            ' passed on as EventArgs so the button handler can be reused unchanged.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its code, so all
        ' filtering rules for this field live in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating

        Try
            ' Text equal to Variaveis.txt_DescCampo skips validation entirely, so the label and
            ' the error icon keep their current state.
            If Me.txt_Moeda.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If


            ' Non-numeric text, including an empty field, takes the Else branch: the label and
            ' error are cleared and focus may leave.
            If IsNumeric(txt_Moeda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Str As String

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count; a
                    ' server-side forward-only cursor would report -1, and the zero test below
                    ' would never match.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is appended unquoted, so this relies on the IsNumeric check above
                    ' to keep the text a number.
                    Str = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Str)
                    Str = String.Empty

                    ' No matching row shows the error icon, and e.Cancel keeps focus in the field
                    ' until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        ' Passing an empty message to Provider_Erro clears any error icon left
                        ' over from an earlier failed validation.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                'DESALOCA OBJETOS
                Rst = Nothing

            Else
                Me.lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix tells this lookup apart from the status lookup, which appends
            ' "_Status_Situacao" to the same shared frm_Nome.
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    'ROTINA PARA PESQUISA DE STATUS SITUACAO
    '------------------------------------------------------------------------------------------

    Private Sub txt_Status_Situacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao_Fluxo_Orcamentos.GotFocus
        ' ComFocus on GotFocus and SemFocus on LostFocus are paired for each field, both passing
        ' the same control.
        ComFocus(Me, Me.txt_Status_Situacao_Fluxo_Orcamentos, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao_Fluxo_Orcamentos.LostFocus
        SemFocus(Me, Me.txt_Status_Situacao_Fluxo_Orcamentos, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao_Fluxo_Orcamentos.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao_Fluxo_Orcamentos.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Status_Situacao_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the status code the same way the currency code is validated, but against
    ''' TBL_STATUS_ORDEM_SERVICO, filling lbl_Status_Situacao_Fluxo_Orcamentos on a hit.
    ''' </summary>
    Private Sub txt_Status_Situacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao_Fluxo_Orcamentos.Validating
        Try
            If Me.txt_Status_Situacao_Fluxo_Orcamentos.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If


            If IsNumeric(Me.txt_Status_Situacao_Fluxo_Orcamentos.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Str As String

                'VERIFICA SE CODIGO EXISTE

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' As with the currency lookup, the numeric text is concatenated directly into
                    ' the WHERE clause.
                    Str = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & Me.txt_Status_Situacao_Fluxo_Orcamentos.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Str)
                    Str = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Status_Situacao_Fluxo_Orcamentos, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here, while the label keeps whatever description
                        ' it showed before the failed lookup.
                        e.Cancel = True
                    Else
                        Me.lbl_Status_Situacao_Fluxo_Orcamentos.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Status_Situacao_Fluxo_Orcamentos, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                'DESALOCA OBJETOS
                Rst = Nothing
            Else
                Me.lbl_Status_Situacao_Fluxo_Orcamentos.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Status_Situacao_Fluxo_Orcamentos, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Status_Situacao_Click(sender As Object, e As System.EventArgs) Handles btn_Status_Situacao_Fluxo_Orcamentos.Click
        Try
            ' frm_Nome gets its own suffix so this selection is kept distinct from the currency
            ' one.
            frm_Nome = Me.Name & "_Status_Situacao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    'ROTINA PARA VALOR MINIMO PARCELA FINANCEIRA
    '------------------------------------------------------------------------------------------
    Private Sub txt_VlMinimo_Parcela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMinimo_Parcela.GotFocus
        ComFocus(Me, Me.txt_VlMinimo_Parcela, "Valor Mínimo Parcela Financeira.", 0)
    End Sub
    Private Sub txt_VlMinimo_Parcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMinimo_Parcela.KeyPress
        ' NumerosD also receives the active control's current text, so whether a key is accepted
        ' can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMinimo_Parcela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMinimo_Parcela.LostFocus
        SemFocus(Me, Me.txt_VlMinimo_Parcela, 1)
    End Sub

    Private Sub txt_VlMinimo_Parcela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMinimo_Parcela.Validating
        ' This field has no lookup; Validating only calls Formata_Campos and never cancels the
        ' focus change.
        Formata_Campos()
    End Sub

    Private Sub cmb_Contas_Receber_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Contas_Receber.SelectedValueChanged
        ' Only one of the two combos may sit on index 1. For example, picking 1 here forces
        ' Caixa_Diario to 0; its handler then sees index 0 and changes nothing, so the pair
        ' settles without looping.
        If cmb_Contas_Receber.SelectedIndex = 1 Then
            cmb_Caixa_Diario.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmb_Caixa_Diario_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Caixa_Diario.SelectedValueChanged
        ' Mirror of the rule above, so the last combo the user set to index 1 wins.
        If cmb_Caixa_Diario.SelectedIndex = 1 Then
            cmb_Contas_Receber.SelectedIndex = 0
        End If
    End Sub


    Private Sub btn_Detalhamento_FrPagto_Vinculada_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_FrPagto_Vinculada.Click
        '--Abre a ROTINA DE DETALHAMENTO
        If IsNumeric(lbl_Cod.Text) Then
            ' The detail window opens only when lbl_Cod holds a numeric code, meaning a saved
            ' payment method is loaded.
            Centra_Detalhamento(frm_Forma_Pagamento_Vinculadas, 2)
        End If
    End Sub


    '------------------------------------------------------------------------------------------
    'ROTINA INDICE DE VENDA
    '------------------------------------------------------------------------------------------

    Private Sub txt_PrIndice_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrIndice_Venda.GotFocus
        ComFocus(Me, Me.txt_PrIndice_Venda, "Percentual de índice de Venda.", 0)
    End Sub
    Private Sub txt_PrIndice_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrIndice_Venda.KeyPress

        ' A minus sign bypasses NumerosD and is accepted only while the text has none; a second
        ' "-" is swallowed by setting Handled.
        If e.KeyChar = "-" Then
            If Me.txt_PrIndice_Venda.Text.Contains("-") Then
                e.Handled = True
            End If
        Else
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        End If

    End Sub
    Private Sub txt_PrIndice_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrIndice_Venda.LostFocus
        SemFocus(Me, Me.txt_PrIndice_Venda, 1)
    End Sub

    Private Sub txt_PrIndice_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrIndice_Venda.Validating
        ' As with the minimum installment value, Validating only reformats through Formata_Campos.
        Formata_Campos()
    End Sub

    Private Sub btn_DescontoPorValor_Click(sender As Object, e As EventArgs) Handles btn_DescontoPorValor.Click
        '--Abre a ROTINA DE DETALHAMENTO
        If IsNumeric(lbl_Cod.Text) Then
            ' Guarded by the same numeric lbl_Cod check as the other detail windows.
            Centra_Detalhamento(frm_Forma_Pagamento_Descontos, 2)
        End If
    End Sub

    Private Sub txt_Extensao_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Extensao_Contabil.GotFocus
        ComFocus(Me, Me.txt_Extensao_Contabil, "Código da Extensão Contábil.", 1)
    End Sub
    Private Sub txt_Extensao_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Extensao_Contabil.LostFocus
        SemFocus(Me, Me.txt_Extensao_Contabil, 1)
    End Sub

    Private Sub txtFilial_GotFocus(sender As Object, e As EventArgs) Handles txtFilial.GotFocus
        ComFocus(Me, Me.txtFilial, "Código da Filial.", 1)
    End Sub

    Private Sub txtFilial_LostFocus(sender As Object, e As EventArgs) Handles txtFilial.LostFocus
        SemFocus(Me, Me.txtFilial, 1)
    End Sub

    Private Sub txtFiliais_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFilial.Validating
        ' Provider_Erro receives whatever VerificaCadastrosFiliais returns for the text, and focus
        ' is never cancelled here, so the field can be left even with an error shown.
        Provider_Erro(frm_Principal.ErrorProvider, Me.txtFilial, VerificaCadastrosFiliais(Me.txtFilial.Text), ErrorIconAlignment.MiddleLeft)
    End Sub


    ''' <summary>
    ''' Loads the linked branches as one string into txtFilial. An empty code skips the lookup, and
    ''' an empty result leaves the current txtFilial text in place. CInt throws on non-numeric code
    ''' text, and this method has no handler of its own.
    ''' </summary>
    Private Sub BuscarFiliaisFormaPagamento()
        If txt_Codigo.Text <> "" Then
            Dim filiais As String = New FormaPagamento().BuscarFiliaisFormaPagamento(CInt(txt_Codigo.Text))
            If (filiais <> "") Then
                Me.txtFilial.Text = filiais
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces all branch links of the payment method with the entries in txtFilial. The DELETE
    ''' runs first so the table ends up matching the text; an empty txtFilial therefore removes
    ''' every link.
    ''' </summary>
    Private Sub VincularFiliaisFormaPagamento()
        Try
            If txt_Codigo.Text <> "" Then

                'Exclui todas as filiais vinculadas a Forma pagamento
                ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM TBL_FORMA_PAGAMENTO_FILIAIS WHERE CD_FORMA_PAGAMENTO = {0}", CLng(Me.txt_Codigo.Text)))

                'Percorrer a lista e inserir no banco
                Dim listaFiliais As String() = Split(txtFilial.Text, ";")
                ' Entries that are not numeric are skipped, including empty pieces from doubled or
                ' trailing separators. For example, "1;2;;x;" inserts rows for 1 and 2 only, while
                ' "3;3" inserts 3 twice.
                For Each filial As String In listaFiliais
                    If IsNumeric(filial) Then
                        ' The date comes from the database server through GETDATE, and the user
                        ' code comes from Variaveis.Codigo_Usuario.
                        ConexaoBd.CnBanco.Execute(String.Format("INSERT INTO TBL_FORMA_PAGAMENTO_FILIAIS (CD_FORMA_PAGAMENTO, CD_FILIAL, DT_CADASTRO, CD_USUARIOAT) VALUES ({0},{1},GETDATE(),{2})", CLng(Me.txt_Codigo.Text), filial, Variaveis.Codigo_Usuario))
                    End If

                Next

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


    'Pesquisa Padrao
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' Unlike the other searches, frm_Nome here is the bare form name with no suffix, and
            ' the branch search uses frm_PesqFilial instead of frm_PesqPadrao.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub ValidarFiliaisFormaPagamento()

        Try

            ' The flag can only make the four branch controls visible; when it is false, their
            ' visibility is left as it is, never hidden.
            If validarFiliaisCarteiraPagamento Then
                Me.lab_Filial.Visible = True
                Me.txtFilial.Visible = True
                Me.btn_Filial.Visible = True
                Me.lblFilial.Visible = True
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


#Region "Bandeira do Cartão"

    ''' <summary>
    ''' Opens a modal payment-method search with multiple selection and returns the
    ''' codigoSelecionados string from the dialog. Codigo_Pesquisado is reset to 0 first, and
    ''' frm_Nome is set to this form's name.
    ''' </summary>
    Public Function ChamarFormularioPesquisa() As String

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Formas de Pagamento"
        parametros.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_FORMA_PAGAMENTO", True, 400, True, True, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_FINANCEIRO_CARTEIRA"
        parametros.sqlPesquisa = "select CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO from TBL_FINANCEIRO_FORMAS_PAGAMENTO"

        parametros.habilitaMultSelecao = True

        Dim FormularioPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        ' ShowDialog blocks until the search closes, so the return below reads the selection only
        ' after the user has finished.
        FormularioPesquisa.ShowDialog()

        Return FormularioPesquisa.codigoSelecionados

    End Function

    Private Sub btnIntervalosPercentuais_Click(sender As Object, e As EventArgs) Handles btnIntervalosPercentuais.Click
        '--Abre a ROTINA DE DETALHAMENTO
        If IsNumeric(lbl_Cod.Text) Then
            ' Uses the same numeric lbl_Cod guard as the other detail buttons.
            Centra_Detalhamento(frmFormaPagamentoIntervalosPercentuais, 2)
        End If
    End Sub

    Private Sub btnBandeira_Click(sender As Object, e As EventArgs) Handles btnBandeira.Click
        Try
            ' Resetting first means that if the search leaves the value unchanged, the lookup
            ' below receives 0 rather than a code left over from an earlier search.
            Codigo_Pesquisado = 0
            Call GerarFormularioPesquisaProdutorRural()
            ' Fills lblBandeira and txtBandeira from TBL_FINANCEIRO_FORMAS_PAGAMENTO_BANDEIRAS
            ' using the code held in Variaveis.Codigo_Pesquisado after the search.
            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_BANDEIRAS", Me.lblBandeira, Me.txtBandeira, "DS_BANDEIRA", "CD_BANDEIRA", "", False, False)

            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtBandeira, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows the card-brand search modally and returns nothing; its caller reads the
    ''' chosen code from Variaveis.Codigo_Pesquisado afterwards.
    ''' </summary>
    Private Sub GerarFormularioPesquisaProdutorRural()
        Dim Parametros As New ParametrosPesquisa()
        Parametros.tituloFormulario = "Pesquisa Operação"
        Parametros.AdicionarColunaGrid("Código", "CD_BANDEIRA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Bandeira", "DS_BANDEIRA", True, 160, True, True, DataGridViewContentAlignment.NotSet)

        Parametros.tabelaPesquisa = "TBL_FINANCEIRO_FORMAS_PAGAMENTO_BANDEIRAS"
        Parametros.sqlPesquisa = "SELECT CD_BANDEIRA, DS_BANDEIRA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_BANDEIRAS "

        Dim pesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(Parametros, 0)
        pesquisaPadraoPraticagem.ShowDialog()
    End Sub

    Private Sub txtBandeira_Validating(sender As Object, e As CancelEventArgs) Handles txtBandeira.Validating
        Try
            If Me.txtBandeira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txtBandeira.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bandeira."
                Application.DoEvents()

                ' This lookup goes through the financial repository rather than a recordset.
                ' IsNumeric also accepts values CInt cannot hold, such as very large numbers;
                ' those throw and are reported by the Catch.
                Dim bandeira As Mivorio.Empresarial.Entities.Financeiro.BandeiraCartao = _repositorioFinanceiro.BuscarBandeiraPorCodigo(CInt(Me.txtBandeira.Text))

                ' On a miss the label is cleared and focus is held. Non-numeric text has no Else
                ' branch here, so the label and error icon stay as they were.
                If IsNothing(bandeira) Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txtBandeira, "Nenhuma Bandeira com este Código.", ErrorIconAlignment.MiddleLeft)
                    Me.lblBandeira.Text = ""
                    e.Cancel = True
                Else
                    lblBandeira.Text = bandeira.Nome
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txtBandeira, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch exc As Exception
            Trata_Erros(exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira Digital"

    Private Sub btnCarteiraDigital_Click(sender As Object, e As EventArgs) Handles btnCarteiraDigital.Click
        Try
            frm_Nome = Me.Name
            ' Reset before the dialog so the lookup below does not pick up a code left by a
            ' previous search.
            Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa()
            parametros.tituloFormulario = "Pesquisa de Carteira Digital"
            parametros.AdicionarColunaGrid("Código", "NR_IDENTIFICACAO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Nome", "DS_NOME", True, 400, True, True, DataGridViewContentAlignment.NotSet)

            parametros.tabelaPesquisa = "TBL_CARTEIRAS_DIGITAIS"
            parametros.sqlPesquisa = "SELECT NR_IDENTIFICACAO, DS_NOME FROM TBL_CARTEIRAS_DIGITAIS"

            Dim FormularioPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
            FormularioPesquisa.ShowDialog()

            ' Fills lblCarteiraDigital and txtCarteiraDigital from TBL_CARTEIRAS_DIGITAIS,
            ' matching on NR_IDENTIFICACAO.
            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_CARTEIRAS_DIGITAIS", lblCarteiraDigital, txtCarteiraDigital, "DS_NOME", "NR_IDENTIFICACAO", "", False, False)

            ' Re-evaluated after the lookup because txtCarteiraDigital may have changed.
            AtivarCampoQrCode()
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtCarteiraDigital, "", ErrorIconAlignment.MiddleLeft)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteiraDigital_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteiraDigital.Validating
        Try
            ' Empty text becomes 0, and any other text is converted implicitly. For example, ""
            ' gives 0 and "15" gives 15, which CarregaDescricaoCarteira then receives back as the
            ' string "15". Focus is never cancelled here.
            Codigo_Pesquisado = If(String.IsNullOrEmpty(txtCarteiraDigital.Text), 0, txtCarteiraDigital.Text)
            CarregaDescricaoCarteira(Codigo_Pesquisado)

            AtivarCampoQrCode()
        Catch exc As Exception
            Trata_Erros(exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AtivarCampoQrCode()
        ' The QR code combo is enabled only while txtCarteiraDigital holds some text, whether or
        ' not the lookup found a wallet.
        cmbExibirQrCode.Enabled = If(String.IsNullOrEmpty(txtCarteiraDigital.Text), False, True)
    End Sub

    Private Sub CarregaDescricaoCarteira(codigoPesquisado As String)

        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigoPesquisado, "TBL_CARTEIRAS_DIGITAIS", lblCarteiraDigital, txtCarteiraDigital, "DS_NOME", "NR_IDENTIFICACAO", "", False, False)

    End Sub

    Private Sub txtCarteiraDigital_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteiraDigital.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnCarteiraDigital_Click(sender, e)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbCrLf & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteiraDigital_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteiraDigital.KeyPress
        ' This field filters keys through NumerosP rather than the Numeros used by the other code
        ' fields.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCarteiraDigital_GotFocus(sender As Object, e As EventArgs) Handles txtCarteiraDigital.GotFocus
        ComFocus(Me, Me.txtCarteiraDigital, "Código da Carteira Digital.", 1)
    End Sub

    Private Sub txtCarteiraDigital_LostFocus(sender As Object, e As EventArgs) Handles txtCarteiraDigital.LostFocus
        SemFocus(Me, Me.txtCarteiraDigital, 1)
    End Sub

#End Region

#Region "TxtJuroComposto"

    Private Sub txt_PrJuro_Composto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrJuro_Composto.KeyPress

        ' Same single-minus rule as the sales index field: a first "-" passes unfiltered, and any
        ' later "-" is discarded.
        If e.KeyChar = "-" Then
            If Me.txt_PrJuro_Composto.Text.Contains("-") Then
                e.Handled = True
            End If
        Else
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        End If

    End Sub

#End Region

#Region "CmbDescontoRetencaoLiquida"
    Private Sub cmb_Desconta_Retencao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Desconta_Retencao.SelectedIndexChanged

        ' Index 1 here forces the first-installment combo to 0. Its handler then sees 0 and stops,
        ' so the two are never both 1.
        Select Case cmb_Desconta_Retencao.SelectedIndex

            Case 1
                cmb_Desconta_Retencao_Primeira_Parcela.SelectedIndex = 0

        End Select

    End Sub

    Private Sub cmb_Desconta_Retencao_Primeira_Parcela_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Desconta_Retencao_Primeira_Parcela.SelectedIndexChanged

        ' Mirror rule: choosing 1 for the first installment resets the other combo to 0.
        Select Case cmb_Desconta_Retencao_Primeira_Parcela.SelectedIndex

            Case 1
                cmb_Desconta_Retencao.SelectedIndex = 0

        End Select
    End Sub

#End Region

End Class
