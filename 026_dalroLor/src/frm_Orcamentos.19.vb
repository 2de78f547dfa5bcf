' Looks up and validates the customer, carrier, wallet (carteira) and payment-method fields of the
' quote form, and handles the customer classification prompt. The Validating handlers first
' compare the field text with the shared Variaveis.txt_DescCampo and stop when they match. Numeric
' input is checked with a client-side ADODB Recordset on ConexaoBd.CnBanco, built through
' Abrir_RecordSet, and the result fills the matching labels. Non-numeric input in the customer
' field, and the button handlers, set Variaveis.frm_Nome before calling Centra_Pesquisa to open a
' search form. Field problems are shown through Provider_Erro on frm_Principal.ErrorProvider,
' setting e.Cancel keeps focus in the field, and any exception goes to Trata_Erros with the
' handler name.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Cadastros

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts either a customer code or an unformatted CPF/CNPJ, because the filter matches both
    ''' columns. On a hit the box is rewritten to CD_ENTIDADE, and every later call here reads that
    ''' code. After the branch, ExibirEnderecoEntrega and ValidaMultiplaClassificacoes run in every
    ''' case except the unchanged-text exit and an exception.
    ''' </summary>
    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            'Sai se o Conteudo não Foir Alterado
            If txt_Cliente.Text = Variaveis.txt_DescCampo Then Exit Sub

            'Atualiza valores Gravados
            If IsNumeric(Variaveis.txt_DescCampo) Then
                Dim X_Fantasia As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                    Me.Name, "DS_FANTASIA", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & Variaveis.txt_DescCampo, "", "")
                txt_OBS.Text = Replace(txt_OBS.Text, "Cliente: " & Variaveis.txt_DescCampo & " - " & X_Fantasia, "")
            End If

            'Numerico ?
            If IsNumeric(txt_Cliente.Text) Then

                'Pesquisa Cliente
                With My.Forms.frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Cliente."
                    ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                End With

                Dim Rst_Pesq As New Recordset
                Dim X_Sql As String = ""


                'TI-3130 - Inicio
                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. A
                    ' server-side forward cursor in ADO can report -1, which would break the zero
                    ' test below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The typed text goes in twice, once as a number and once as a quoted string. For
                ' "123" this gives CD_ENTIDADE = 123 OR NR_CPFCNPJ_SEM_FORMATO = '123'. Only rows
                ' with X_CLIENTE = 1 and X_ATIVO = 1 qualify, and Get_Filtro_Entidade_Filial
                ' appends its branch restriction.
                Dim sqlFiltro As String = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')" & Get_Filtro_Entidade_Filial(Me)
                ' When the logged user has a salesperson code above zero,
                ' Verifica_Vendedores_Entidade appends a further restriction to the filter.
                If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                    sqlFiltro = sqlFiltro & Verifica_Vendedores_Entidade()
                End If

                ' NR_IE is wrapped in ISNULL so that a customer without a state registration gives
                ' an empty string when the label text is concatenated.
                Dim sqlSelect As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_FANTASIA, DS_OBS, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ" _
                                     & " FROM DBO.SEL_CLIENTES" _
                                     & " WHERE " & sqlFiltro

                ' The Finally closes the recordset even if one of the follow-up calls throws; the
                ' outer Catch still reports the exception.
                Try
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, sqlSelect)
                'TI-3130 - Fim

                X_Sql = String.Empty
                ' No match shows the error icon and cancels validation, so focus stays in the
                ' customer box.
                If Rst_Pesq.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Cliente,
                                  "Nenhum Registro com este Código",
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    txt_Cliente.Text = Rst_Pesq("CD_ENTIDADE").Value
                    txt_Cliente_Digitado.Text = Rst_Pesq("DS_ENTIDADE").Value

                    lbl_Cliente_Nome.Text = Rst_Pesq("DS_ENTIDADE").Value
                    lbl_Cliente_Fantasia.Text = Rst_Pesq("DS_FANTASIA").Value

                    ' Builds a one-line summary, for example "NAME  CNPJ: 00.000.000/0000-00
                    ' INSC. ESTADUAL:   -  CITY/UF", with an empty IE when none is registered.
                    lbl_Cliente.Text = Rst_Pesq("DS_ENTIDADE").Value _
                        & "  CNPJ: " & Rst_Pesq("NR_CPFCNPJ").Value _
                        & "  INSC. ESTADUAL: " & Rst_Pesq("NR_IE").Value _
                        & "  -  " & Rst_Pesq("DS_CIDADE").Value & "/" & Rst_Pesq("DS_UF").Value

                    txt_Atencao.Text = Rst_Pesq("DS_ENTIDADE").Value


                    ' These follow-up checks run only after the textbox has been rewritten to the
                    ' resolved code.
                    VerificaSaldoAdiantamento()
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Cliente,
                                  "",
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    'Verifica Ultima Venda, (Data)
                    If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                        Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    End If

                    Get_Dados_Padrao_Cliente()

                    If X_Exibir_Pendecia_Financeira_Orcamentos Then
                        ' Lists only this customer's receivable titles that still have a balance
                        ' above zero, ordered by due date.
                        Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                    End If

                    If X_Exibir_Adiantamento_Cliente Then
                        Verifica_Valor_Adiantamento(txt_Cliente.Text)
                    End If

                End If

                Finally
                    ' The state test guards Close, because ADO raises an error when Close is
                    ' called on a recordset that is not open.
                    If Rst_Pesq.State = ObjectStateEnum.adStateOpen Then Rst_Pesq.Close()
                End Try
                Rst_Pesq = Nothing

            ElseIf txt_Cliente.Text <> "" Then
                ' Non-numeric, non-empty text opens the customer search. The text is tested again
                ' afterwards because the search may have put a numeric code into the box.
                Variaveis.frm_Nome = Me.Name & "_Cliente"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                ' If the search left no numeric code, the field is cleared and flagged. e.Cancel
                ' is not set, so focus can still leave the field.
                If Not IsNumeric(txt_Cliente.Text) Then
                    txt_Cliente.Text = ""
                    txt_Cliente_Digitado.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Cliente,
                                  "Código do Cliente é Obrigatório.",
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Else ' Permite Incluir um Novo Cliente no Orçamento

                    'Verifica Ultima Venda, (Data)
                    If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                        ' Unlike the direct-lookup path, defaults load here before the advance
                        ' balance, and the error icon is not cleared.
                        Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    End If

                    Get_Dados_Padrao_Cliente()
                    VerificaSaldoAdiantamento()

                    If X_Exibir_Pendecia_Financeira_Orcamentos Then
                        Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                    End If

                End If

                ' This runs for whatever the box holds after the search, including the empty text
                ' set just above.
                If X_Exibir_Adiantamento_Cliente Then
                    Verifica_Valor_Adiantamento(txt_Cliente.Text)
                End If


            Else
                ' An empty field clears only the typed name and the icon. lbl_Cliente and the name
                ' labels keep their previous text.
                txt_Cliente_Digitado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Cliente,
                              "",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            'TI-1323
            ExibirEnderecoEntrega()

            'TI-1639
            ValidaMultiplaClassificacoes(txt_Cliente.Text, txt_Codigo.Text, "TBL_ORCAMENTOS", "CD_ORCAMENTO")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the whole list of multiple classifications from the repository and filters it in
    ''' memory by CodigoEntidade against the customer text. If any entry matches, it warns the user
    ''' and stores the value returned by AtualizaMultiplasClassificacoes in txtUltimaClassificacao.
    ''' An empty customer code skips the repository call entirely.
    ''' </summary>
    Private Sub ValidaMultiplaClassificacoes(codigoCliente As String, codigoLancamento As String, nomeTabela As String, nomeCampo As String)

        Try
            If Not String.IsNullOrEmpty(codigoCliente) AndAlso _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(c) c.CodigoEntidade = codigoCliente).Count > 0 Then
                MsgBox("ATENÇÃO!" & vbCrLf & "Este cliente possúi multiplas formas de classificação, escolha uma.", MsgBoxStyle.Information, My.Application.Info.Title)
                txtUltimaClassificacao.Text = AtualizaMultiplasClassificacoes(codigoCliente, codigoLancamento, nomeTabela, nomeCampo)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a modal grid of the classifications linked to the customer, joining the link table to
    ''' the classification table for the description. The customer code is interpolated straight
    ''' into the filter. Codigo_Pesquisado is zeroed and frm_Nome set before the dialog opens, and
    ''' this method reads nothing back after ShowDialog returns.
    ''' </summary>
    Private Sub CarregaPesquisa(codigoCliente As String)

        Try
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa

            parametros.tituloFormulario = "Pesquisa de Tipo de Armamento"
            parametros.AdicionarColunaGrid("Código", "CD_CLASSIFICACAO", False, 100, True, False, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Classificação", "DS_CLASSIFICACAO", True, 400, True, False, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA"
            parametros.sqlPesquisa = "SELECT TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO, TBL_ENTIDADES_CLASSIFICACAO.DS_CLASSIFICACAO " _
            & "FROM TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA " _
            & "JOIN TBL_ENTIDADES_CLASSIFICACAO ON TBL_ENTIDADES_CLASSIFICACAO.CD_CLASSIFICACAO = TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO"
            parametros.filtroSqlPesquisa = $"CD_ENTIDADE = {codigoCliente}"

            Dim pesquisaPadrao As New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisaPadrao.ShowDialog()

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{ vbCrLf }Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the current customer's note from txt_OBS before searching. It uses the box text,
    ''' whereas the Validating handler uses Variaveis.txt_DescCampo. After the search, defaults load
    ''' only for a numeric code, while the advance balance and the delivery address refresh every
    ''' time.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs)

        'Atualiza valores Gravados
        Try
            If IsNumeric(txt_Cliente.Text) Then
                Dim X_Fantasia As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                    Me.Name, "DS_FANTASIA", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
                txt_OBS.Text = Replace(txt_OBS.Text, "Cliente: " & txt_Cliente.Text & " - " & X_Fantasia, "")
            End If

            Variaveis.frm_Nome = Me.Name & "_Cliente"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            If IsNumeric(txt_Cliente.Text) Then

                Get_Dados_Padrao_Cliente()
            End If

            VerificaSaldoAdiantamento()

            ExibirEnderecoEntrega()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' ComFocus receives the hint text shown for this field while it has focus.
    ''' </summary>
    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus
        ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus
        SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' Each typed character passes through Numeros by its character code, and the returned code
        ' replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Numeric input is looked up among transporter entities with the branch filter. Non-numeric
    ''' input, including empty, clears the label and is accepted without opening a search.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            'Sai se o Conteudo não Foir Alterado
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            'Numerico ?
            If IsNumeric(txt_Transportador.Text) Then

                'Pesquisa Transportador
                With My.Forms.frm_Principal
                    .st_Status.Text = "Aguarde... Pesquisando Transportador."
                    System.Windows.Forms.Application.DoEvents()
                End With

                Dim Rst_Pesq As New Recordset
                Dim X_Sql As String = ""

                'TI-3130 - Inicio
                With Rst_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' X_ATIVO is selected rather than filtered, so an inactive carrier gets its own
                ' message instead of "not found".
                Dim sqlSelect As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO" _
                                        & " FROM DBO.TBL_ENTIDADES" _
                                        & " WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_Transportador = 1" & Get_Filtro_Entidade_Filial(Me)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, sqlSelect)
                'TI-3130 - Fim

                X_Sql = String.Empty
                If Rst_Pesq.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Transportador,
                                  "Nenhum Transportador com este Código",
                                  System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    txt_Transportador.Focus()
                    ' Closes here because Exit Sub skips the Close further down.
                    Rst_Pesq.Close()
                    Exit Sub
                Else
                    ' An inactive carrier is rejected and focus is kept, but lbl_Transportador
                    ' keeps its earlier text.
                    If Rst_Pesq("X_ATIVO").Value = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        txt_Transportador.Focus()
                    Else
                        lbl_Transportador.Text = Rst_Pesq("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Transportador,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If
                End If

                Rst_Pesq.Close()
                Rst_Pesq = Nothing

            Else
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Transportador,
                              "",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only opens the carrier search with the "_Transportador" suffix in frm_Nome; nothing is
    ''' validated after it returns.
    ''' </summary>
    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs)

        Try
            Variaveis.frm_Nome = Me.Name & "_Transportador"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus

        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus

        SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            ' The key held in Variaveis.Cd_Campo_Pesq opens the same search as the wallet button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order: the customer requirement, then empty text, then non-numeric text,
    ''' and only then the query. None of these early exits sets e.Cancel, and all of them skip
    ''' Verificar_Itens_Autorizados_Carteira.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' The wallet field is cleared only when both Cd_Carteira and the customer box are
            ' non-numeric; the error icon goes on the customer box.
            If Not IsNumeric(Cd_Carteira) AndAlso Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Cliente,
                              "Código do Cliente é Obrigatório.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Carteira,
                              "Código da Carteira é Obrigatório.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Carteira,
                              "Código da Carteira é Obrigatório.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            'Pesquisa Carteira
            'TI-3790 - Inicio
            With My.Forms.frm_Principal
                .st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()
            End With

            Dim Rst_Pesq As New Recordset
            Dim X_Sql As String

            With Rst_Pesq
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' validarFiliaisCarteiraPagamento chooses where the SQL comes from. Either
            ' ValidarFiliaisCarteira builds it, or the direct query accepts only active wallets
            ' flagged X_SOMENTE_VENDA.
            If validarFiliaisCarteiraPagamento Then
                X_Sql = ValidarFiliaisCarteira(txt_Carteira.Text, False, True)
            Else
                X_Sql = "SELECT DS_CARTEIRA" _
                      & " FROM DBO.TBL_FINANCEIRO_CARTEIRA" _
                      & " WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
            End If

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesq, X_Sql)

            X_Sql = String.Empty

            ' When no wallet matches, the field is flagged and validation cancelled, but
            ' lbl_Carteira is not cleared.
            If Rst_Pesq.RecordCount = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Carteira,
                              "Nenhuma Carteira com este Código.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else

                lbl_Carteira.Text = Rst_Pesq("DS_CARTEIRA").Value
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Carteira,
                              "",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                'Pesquisa Carteiras Associadas ao Cliente
                If IsNumeric(txt_Cliente.Text) Then
                    ' With a numeric customer, the label becomes whatever Get_Carteira_Autorizada
                    ' returns for this wallet box, the current description and the customer.
                    lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                End If

            End If

            Rst_Pesq.Close()
            Rst_Pesq = Nothing

            ' Runs after both the found and the not-found outcomes of the query.
            Verificar_Itens_Autorizados_Carteira()
            'TI-3790 - Fim

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs)
        Try

            ' The search opens only when the customer box holds a numeric code; otherwise the
            ' customer field is flagged and nothing else happens.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Cliente,
                              "Código do Cliente é Obrigatório.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            ' Runs after every search, so the label is recalculated even if the search left the
            ' wallet unchanged.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' The empty check comes before the unchanged check, so an empty field is always
            ' flagged, even when it was already empty.
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_FrPagto,
                              "Código da Forma de Pagamento é Obrigatório.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            'Sai se o Conteudo não Foir Alterado
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' ValidarRegrasFormaPagamento may throw ValidarFormaPagamentoExcecao, which is handled
            ' below. The unchanged test is repeated after it; when the text then matches, the
            ' payments and the discount are left as they are.
            ValidarRegrasFormaPagamento()
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Changing the payment method deletes the quote's recorded payments before the
            ' discount is recalculated.
            ExcluirPagamentos()

            'limpar o desconto
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0

            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)

        Catch ex As ValidarFormaPagamentoExcecao
            ' A rule violation shows its message, flags the field and clears the label, but does
            ' not set e.Cancel, so focus can leave the field.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider,
                                txt_FrPagto,
                                "Código da Forma de Pagamento é Obrigatório.",
                                System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            lbl_FrPagto.Text = ""
            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing for a quote without a code. Otherwise it replaces _lancamentoServico with a
    ''' service for receivable payments of quote origin and deletes all of that quote's payments.
    ''' Text that Convert.ToInt32 cannot parse throws, and the caller's general Catch reports it.
    ''' </summary>
    Private Sub ExcluirPagamentos()
        If txt_Codigo.Text <> "" Then
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento, TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirTodosPagamentos()
        End If
    End Sub

End Class
