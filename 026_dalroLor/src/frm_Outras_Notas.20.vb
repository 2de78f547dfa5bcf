' Handles entry of the header codes on frm_Outras_Notas, where the entity, carrier, carteira and
' payment-form boxes each get focus hints, a keystroke filter, a search shortcut and a Validating
' handler. The entity, carrier and carteira handlers query the shared ADO connection
' ConexaoBd.CnBanco with client-side recordsets, report problems through
' frm_Principal.ErrorProvider and fill the matching label. Carteira and payment-form checks need a
' numeric entity code first. Validating the entity loads client defaults, the delivery address,
' the classification choice and the public-entity controls. Search buttons write
' Variaveis.frm_Nome before opening a search form and then re-read the text box, and errors go to
' Procedures.Trata_Erros with the method name attached.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Parametros
Imports Mivorio.Empresarial.Entities.Estoque.Parametros
Imports Mivorio.Empresarial.Business
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed code and, on success, drives every entity-dependent part of the form. A
    ''' numeric entry matches either CD_ENTIDADE or the unformatted CPF/CNPJ, so typing document
    ''' digits still finds the row, and the box is then overwritten with that row's CD_ENTIDADE,
    ''' which the later CInt and downstream calls depend on. Non-numeric text opens the entity
    ''' search, and empty text only shows the required-code error.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Dim Rst_Entidade As ADODB.Recordset
        Dim Qr_Entidade As String

        Try
            ' Leaves without validating when the box holds the shared Variaveis.txt_DescCampo
            ' text, so none of the later steps run then.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Rst_Entidade = New ADODB.Recordset
                With Rst_Entidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. A
                    ' server-side cursor may report -1, and the zero check below would then not
                    ' work.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With  'Rst_Entidade

                ' The filter from Funcoes.Get_Filtro_Entidade_Filial is appended after the
                ' parenthesised OR, so it restricts both match modes.
                Qr_Entidade = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ FROM DBO.SEL_ENTIDADES " & _
                                "WHERE (CD_ENTIDADE = " & Me.txt_Entidade.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & Me.txt_Entidade.Text & "')" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Entidade, Qr_Entidade)

                Qr_Entidade = String.Empty

                ' This not-found case is the only one that sets e.Cancel, which keeps focus in the
                ' box and also stops the delivery-address step further down.
                If Rst_Entidade.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.txt_Entidade.Text = Rst_Entidade.Fields("CD_ENTIDADE").Value
                    ' The label reads "data - description", built from two lookups on the code
                    ' just written back to the box.
                    Me.lbl_Entidade.Text = String.Format("{0} - {1}", CarregarDadosCliente(Me.txt_Entidade.Text), CarregarDescricaoCliente(Me.txt_Entidade.Text))
                    ' An empty message clears any earlier error marker on the box.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                    Call Get_Dados_Padrao_Cliente()
                End If

                Rst_Entidade.Close()
                Rst_Entidade = Nothing

            ElseIf Me.txt_Entidade.Text <> "" Then
                Variaveis.frm_Nome = Me.Name & "_Entidade"
                ' After the search returns, the box is checked again, because whatever the search
                ' leaves there decides the branch below.
                Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                If Not IsNumeric(Me.txt_Entidade.Text) Then
                    ' Non-numeric text left after the search is cleared along with the label, so
                    ' the empty box skips the delivery-address step.
                    Me.txt_Entidade.Text = ""
                    Me.lbl_Entidade.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Get_Dados_Padrao_Cliente()
                End If
            Else
                Me.lbl_Entidade.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' CInt relies on the box holding a numeric code. Each branch above either leaves a
            ' code, clears the box, or sets e.Cancel.
            If Me.txt_Entidade.Text <> "" AndAlso Not e.Cancel Then
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(Me.txtEnderecoEntrega, Me.lblEnderecoEntrega, Me.btnEnderecoEntrega, Me.pnlEnderecoEntrega, CInt(Me.txt_Entidade.Text), False, Nothing)
            End If

            ' A "0" left in the delivery-address box is shown as empty.
            If Me.txtEnderecoEntrega.Text = "0" Then
                Me.txtEnderecoEntrega.Text = ""
            End If

            ' Runs on every path, including empty input, where ValidaMultiplaClassificacoes
            ' returns at once because the code is empty.
            ValidaMultiplaClassificacoes(txt_Entidade.Text, txt_Codigo.Text, "TBL_ORDEM_SERVICO", "CD_ORDEM")

            ' The public-entity controls are switched on each validation. When they are disabled,
            ' the operation-type text and label are cleared so an earlier choice does not remain
            ' behind the hidden panel.
            If VerificaConfiguracaoEntidadePublica() Then
                Me.txtTipoOperacao.Enabled = True
                Me.btnTipoOperacao.Enabled = True
                Me.lblTipoOperacao.Enabled = True
                txtTipoOperacao.Enabled = True
                pnlDispensadoLicicacao.Visible = True
            Else
                Me.txtTipoOperacao.Enabled = False
                Me.btnTipoOperacao.Enabled = False
                Me.lblTipoOperacao.Enabled = False
                txtTipoOperacao.Enabled = False
                txtTipoOperacao.Text = ""
                lblTipoOperacao.Text = ""
                pnlDispensadoLicicacao.Visible = False
            End If

        Catch ex As Exception
            ' Trata_Erros receives the message with the method name appended, and the form name.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Checks whether the client appears in the repository's multiple-classification list. If so,
    ''' it warns and stores in txtUltimaClassificacao the value returned by
    ''' Funcoes.AtualizaMultiplasClassificacoes. The table and key column are parameters, and this
    ''' form passes TBL_ORDEM_SERVICO and CD_ORDEM together with txt_Codigo.
    ''' </summary>
    Private Sub ValidaMultiplaClassificacoes(codigoCliente As String, codigoLancamento As String, nomeTabela As String, nomeCampo As String)

        Dim codigoEntidade As String = String.Empty
        Try
            codigoEntidade = codigoCliente

            If Not String.IsNullOrEmpty(codigoEntidade) Then
                ' The full list is fetched and then filtered with Where on the entity code, and
                ' Count enumerates the filtered result.
                Dim listaMultiplasClassificacoes = _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(x) x.CodigoEntidade = codigoEntidade)

                If listaMultiplasClassificacoes.Count > 0 Then

                    MsgBox("ATENÇÃO!" & vbNewLine & "Este cliente possúi multiplas formas de classificação, escolha uma.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Me.txtUltimaClassificacao.Text = Funcoes.AtualizaMultiplasClassificacoes(codigoEntidade, codigoLancamento, nomeTabela, nomeCampo)
                End If
            End If


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Declares no Handles clause. Opens the entity search, loads client defaults only if a numeric
    ''' code came back, and shows the delivery address whenever the box is not empty.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Variaveis.frm_Nome is shared state written just before each search opens. Its suffix
            ' differs per field (_Entidade, _Transportador, _Carteira, _FrPagto), so it must be
            ' set on every call.
            Variaveis.frm_Nome = Me.Name & "_Entidade"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            If IsNumeric(Me.txt_Entidade.Text) Then
                Call Get_Dados_Padrao_Cliente()
            End If


            If Me.txt_Entidade.Text <> "" Then
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(Me.txtEnderecoEntrega, Me.lblEnderecoEntrega, Me.btnEnderecoEntrega, Me.pnlEnderecoEntrega, CInt(Me.txt_Entidade.Text), False, Nothing)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Entry and exit of the box call Procedures.ComFocus with a hint text and Procedures.SemFocus,
    ''' both passing 1.
    ''' </summary>
    Private Sub txt_Transportador_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Transportador.GotFocus
        Procedures.ComFocus(Me, Me.txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Transportador.LostFocus
        Procedures.SemFocus(Me, Me.txt_Transportador, 1)
    End Sub
    Private Sub txt_Transportador_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' The keystroke is passed by character code to Funcoes.Numeros, and the returned code
        ' replaces it. The carteira and payment-form boxes use the same filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Transportador_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the carrier search as if its
            ' button were clicked.
            If e.KeyCode = CType(Variaveis.Cd_Campo_Pesq, Keys) Then btn_Transportador_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The carrier is optional, since non-numeric or empty text just clears the label and the
    ''' error. A numeric code must exist in TBL_ENTIDADES with X_Transportador = 1 and pass the
    ''' filial filter. Not-found and X_ATIVO = 0 both cancel validation and keep focus, but only an
    ''' active carrier fills the label.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Dim Rst_Transportador As ADODB.Recordset
        Dim Qr_Transportador As String

        Try
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Rst_Transportador = New ADODB.Recordset
                With Rst_Transportador
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With  'Rst_Transportador

                Qr_Transportador = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO FROM DBO.TBL_ENTIDADES " & _
                                   "WHERE CD_ENTIDADE = " & Me.txt_Transportador.Text & " AND X_Transportador = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Transportador, Qr_Transportador)

                Qr_Transportador = String.Empty

                If Rst_Transportador.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Me.txt_Transportador.Focus()
                    Rst_Transportador.Close()
                    Rst_Transportador = Nothing
                    ' The not-found path closes the recordset itself before exiting, because the
                    ' shared close below is skipped.
                    Exit Sub
                Else
                    ' Example: a carrier row with X_ATIVO = 0 is found, so RecordCount is 1, yet
                    ' validation is still cancelled and the label cleared.
                    If Rst_Transportador.Fields("X_ATIVO").Value = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Transportador, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        Me.lbl_Transportador.Text = ""
                        e.Cancel = True
                        Me.txt_Transportador.Focus()
                    Else
                        Me.lbl_Transportador.Text = Rst_Transportador.Fields("DS_ENTIDADE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                Rst_Transportador.Close()
                Rst_Transportador = Nothing
            Else
                Me.lbl_Transportador.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Variaveis.frm_Nome = Me.Name & "_Transportador"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Procedures.ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Procedures.SemFocus(Me, Me.txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = CType(Variaveis.Cd_Campo_Pesq, Keys) Then btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in order: numeric entity first (otherwise the carteira is cleared and
    ''' validation is not cancelled), then a non-empty carteira, then the placeholder text, then the
    ''' lookup. Only a numeric code that matches no row sets e.Cancel.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim Rst_Carteira As ADODB.Recordset
        Dim Qr_Carteira As String

        Try
            If Not IsNumeric(Me.txt_Entidade.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.txt_Carteira.Text = ""
                Exit Sub
            End If

            If Me.txt_Carteira.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Rst_Carteira = New ADODB.Recordset
                With Rst_Carteira
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With  'Rst_Carteira

                ' validarFiliaisCarteiraPagamento chooses how the query is built. Either query
                ' must return DS_CARTEIRA and X_BAIXAR_PARCELA_DEVOLUCAO, which are read below. An
                ' lbl_Operacao of "ENTRADA" selects purchase carteiras, and any other text selects
                ' sales.
                If validarFiliaisCarteiraPagamento Then
                    If Me.lbl_Operacao.Text = "ENTRADA" Then
                        ' The flags are (True, False) for entries and (False, True) otherwise.
                        Qr_Carteira = Funcoes.ValidarFiliaisCarteira(CType(txt_Carteira.Text, Integer), True, False)
                    Else
                        Qr_Carteira = Funcoes.ValidarFiliaisCarteira(CType(txt_Carteira.Text, Integer), False, True)
                    End If
                Else

                    If Me.lbl_Operacao.Text = "ENTRADA" Then
                        ' The inline queries require X_ATIVO = 1, plus X_SOMENTE_COMPRA for
                        ' entries or X_SOMENTE_VENDA otherwise.
                        Qr_Carteira = "SELECT DS_CARTEIRA, X_BAIXAR_PARCELA_DEVOLUCAO FROM DBO.TBL_FINANCEIRO_CARTEIRA " & _
                                      "WHERE CD_CARTEIRA = " & Me.txt_Carteira.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                    Else
                        Qr_Carteira = "SELECT DS_CARTEIRA, X_BAIXAR_PARCELA_DEVOLUCAO FROM DBO.TBL_FINANCEIRO_CARTEIRA " & _
                                      "WHERE CD_CARTEIRA = " & Me.txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                    End If

                End If

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Carteira, Qr_Carteira)

                Qr_Carteira = String.Empty

                If Rst_Carteira.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Carteira.Text = Rst_Carteira.Fields("DS_CARTEIRA").Value

                    ' When the note-level flag _baixarParcelaDevolucaoCarteiraNotaFiscal is True,
                    ' _baixarParcelaDevolucao becomes Not True = False whatever the carteira says.
                    ' When that flag is False, the carteira's X_BAIXAR_PARCELA_DEVOLUCAO column is
                    ' used.
                    If Me._baixarParcelaDevolucaoCarteiraNotaFiscal Then
                        _baixarParcelaDevolucao = Not Me._baixarParcelaDevolucaoCarteiraNotaFiscal
                    Else
                        Me._baixarParcelaDevolucao = Rst_Carteira.Fields("X_BAIXAR_PARCELA_DEVOLUCAO").Value
                    End If

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    ' The label is passed through Funcoes.Get_Carteira_Autorizada with the entity
                    ' code, and the result replaces the description just set.
                    Me.lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(Me.txt_Carteira, Me.lbl_Carteira.Text, Me.txt_Entidade.Text)
                End If

                Rst_Carteira.Close()
                Rst_Carteira = Nothing

            Else
                Me.lbl_Carteira.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Requires a numeric entity before searching. After the search, the label is rebuilt through
    ''' Funcoes.Get_Carteira_Autorizada as in validation.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not IsNumeric(Me.txt_Entidade.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            Me.lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(Me.txt_Carteira, Me.lbl_Carteira.Text, Me.txt_Entidade.Text)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Procedures.ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Procedures.SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks the entity, then that the code is not empty, then runs the payment rules. A
    ''' ValidarFormaPagamentoExcecao from the rules is shown as a message, marks the box and clears
    ''' the label. Validation is never cancelled here, so focus still moves on.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If Not IsNumeric(Me.txt_Entidade.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.txt_FrPagto.Text = ""
                Exit Sub
            End If

            If Me.txt_FrPagto.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The order matters: the rules write the description and a discount, then the discount
            ' box is reset to 0 and Get_Verifica_Percentual_Desconto_FrPagto runs with 0 as its
            ' starting value. The box holds 0 unless that call changes it.
            ValidarRegrasFormaPagamento()
            Me.txt_VlDesconto.Text = CStr(0)
            Get_Verifica_Percentual_Desconto_FrPagto(CStr(0), True, 1)

        Catch ex As ValidarFormaPagamentoExcecao

            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Me.lbl_FrPagto.Text = ""

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the input with PreencherObjetoValidarFormaPagamento, has _lancamentoValidacoes
    ''' validate it, and keeps the result in _validacaoFormaPagamento for the label and discount.
    ''' The error marker is cleared first so an earlier failure does not linger.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()

        Try
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim retorno = PreencherObjetoValidarFormaPagamento()

            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(retorno)

            Me.lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao

            'desconto venda somente forma de pagamento parcela 
            Me.txt_VlDesconto.Text = Format(Convert.ToDouble(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")
        Catch ex As Exception
            ' A plain Throw keeps the original exception type and stack, so callers can catch
            ' ValidarFormaPagamentoExcecao separately.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the Validating handler, this also requires a numeric txt_TipoDoc before searching.
    ''' After the search it applies the same rules and the same discount reset.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not IsNumeric(Me.txt_Entidade.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Not IsNumeric(Me.txt_TipoDoc.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_FrPagto"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            ValidarRegrasFormaPagamento()
            Me.txt_VlDesconto.Text = CStr(0)
            Get_Verifica_Percentual_Desconto_FrPagto(CStr(0), True, 1)
        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Me.lbl_FrPagto.Text = ""

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub



    ''' <summary>
    ''' Shows the branch hint through Procedures.ComFocus, and any error goes to Trata_Erros.
    ''' </summary>
    Private Sub ed_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Try
            Call Procedures.ComFocus(Me, Me.ed_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub


End Class
