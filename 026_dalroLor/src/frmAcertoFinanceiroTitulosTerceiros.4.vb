' Handles data entry for third-party titles in a financial settlement form, and loads related data
' through ADODB recordsets on the shared connection ConexaoBd.CnBanco. Focus and keystroke
' handlers pass each box to the Procedures and Funcoes helpers. Validating handlers look up the
' seller, rebuild the title value from the foreign-currency value and the exchange rate, and fill
' carteira, credit account, history, accounting table and bank account from the chosen operation.
' CarregarConfiguracoesFinanceiras sets _numeroUltimoDocumento, which CarregarDadosPadroes reads,
' so it must run first for a next document number to be suggested.
Imports ADODB
Imports System.Text

Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

#Region " CONTROLAR O CÓDIGO DO CLIENTE "

    ''' <summary>
    ''' Each LostFocus handler here passes its box to Procedures.SemFocus with 1, while each
    ''' GotFocus handler passes a hint text and 0 to Procedures.ComFocus.
    ''' </summary>
    Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

#End Region

#Region " CONTROLAR DESCRIÇÃO DO TÍTULO "

    Private Sub txt_Referente_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Referente.GotFocus
        ' The hint text is passed to ComFocus when the reference box gains focus.
        Procedures.ComFocus(Me, txt_Referente, $"Informações de Referência do Lançamento.", 0)
    End Sub

    Private Sub txt_Referente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Referente.KeyPress
        ' Assigning KeyChar replaces the typed key with whatever Funcoes.Letras returns for it.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Referente_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Referente.LostFocus
        Procedures.SemFocus(Me, txt_Referente, 1)
    End Sub
#End Region

#Region " CONTROLAR O CÓDIGO DO VENDEDOR "

    Private Sub txt_Vendedor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Procedures.ComFocus(Me, txt_Vendedor, $"Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Select Case e.KeyCode
            ' Only the key held in Variaveis.Cd_Campo_Pesq opens the seller search; other keys
            ' fall through untouched.
            Case Variaveis.Cd_Campo_Pesq
                PesquisarVendedor()
        End Select
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' The key is sent to Funcoes.Numeros as a character code, and the code it returns is
        ' turned back into the character that reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Procedures.SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' When the box still holds Variaveis.txt_DescCampo, no lookup runs and the error icon
            ' is left as it is.
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = $"Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Obj_Rst As New Recordset
                Dim STR_SQL As String

                With Obj_Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The query matches only entities flagged X_VENDEDOR = 1, with the filter from
                    ' Get_Filtro_Entidade_Filial appended. For example, code 15 gives "CD_ENTIDADE
                    ' = 15 AND X_VENDEDOR = 1" followed by that filter. The IsNumeric check above
                    ' keeps the code unquoted.
                    STR_SQL = $"SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_Vendedor.Text} AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Obj_Rst, STR_SQL)
                    STR_SQL = String.Empty

                    ' With no match, the error icon is shown, the text is selected for retyping
                    ' and e.Cancel keeps focus in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, $"Nenhum Vendedor com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        txt_Vendedor.SelectAll()

                        e.Cancel = True

                    Else
                        ' The name comes from the first returned row and is shown beside the code.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    Call .Close()
                    Obj_Rst = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, clears the name and the error and lets
                ' validation pass, so the seller is left blank.
                lbl_Vendedor.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception is reported through Trata_Erros with the method name. e.Cancel is not
            ' set on this path, so focus can still move on.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " CONTROLA O VALOR DA COTAÇÃO DA MOEDA "

    Private Sub txt_VlCotacao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        Procedures.ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD receives the active control's current text along with the key code, so whether
        ' a key is accepted can depend on what is already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        Procedures.SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips the recalculation.
            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' FormatarCampos runs before the multiplication and again after it, so the product is
            ' computed from formatted text and the result is formatted too.
            FormatarCampos()

            If IsNumeric(txt_VlTitulo_Moeda.Text) Then
                ' Both texts are converted implicitly to numbers in the current culture. For
                ' example, a foreign value of 100 and a rate of 5.5 give a title value of 550.
                ' Only the foreign value is checked with IsNumeric, so a non-numeric rate raises
                ' an error that the Catch reports.
                txt_VlTitulo.Text = txt_VlTitulo_Moeda.Text * txt_VlCotacao.Text
            End If

            FormatarCampos()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " CONTROLA O VALOR DO TÍTULO "

    Private Sub txt_VlTitulo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.GotFocus
        Procedures.ComFocus(Me, txt_VlTitulo, "Valor do Título.", 0)
    End Sub

    Private Sub txt_VlTitulo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.LostFocus
        Procedures.SemFocus(Me, txt_VlTitulo, 1)
    End Sub

    ''' <summary>
    ''' This handler has no Try and never sets e.Cancel. It only shows or clears the error icon, so
    ''' the user may leave the box with a zero value.
    ''' </summary>
    Private Sub txt_VlTitulo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo.Validating

        FormatarCampos()

        If ToDouble(txt_VlTitulo.Text, 0) > 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, $"O Valor Título deve ser Maior que Zero.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

#End Region

#Region " CONTROLA O VALOR DO TÍTULO EM MOEDA "

    Private Sub txt_VlTitulo_Moeda_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlTitulo_Moeda.GotFocus
        Procedures.ComFocus(Me, txt_VlTitulo_Moeda, $"Valor do Título em Moeda.", 0)
    End Sub

    Private Sub txt_VlTitulo_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_Moeda_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlTitulo_Moeda.LostFocus
        Procedures.SemFocus(Me, txt_VlTitulo_Moeda, 1)
    End Sub

    Private Sub txt_VlTitulo_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo_Moeda.Validating
        Try
            If txt_VlTitulo_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlTitulo_Moeda.Text) Then
                ' This mirrors the rate handler, so changing either the foreign value or the rate
                ' recomputes txt_VlTitulo. Here FormatarCampos runs only after the product.
                txt_VlTitulo.Text = txt_VlTitulo_Moeda.Text * txt_VlCotacao.Text
            End If

            FormatarCampos()

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Operação"

    Private Sub txtOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOperacao.Validating

        ' The operation is checked against the third-party titles movement type.
        ' CarregarDadosOperacao then runs whatever that check concluded, and it queries only when
        ' the text is numeric.
        AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.TitulosTerceiros, True)

        CarregarDadosOperacao()

    End Sub

    Private Sub txt_Operacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtOperacao.KeyPress

        'CHAMAR A FUNÇÃO QUE VERIFICA SE A TECLA PRESSIONADA PERTENCE À TABELA ASCII E PERMITE SOMENTE NÚMEROS

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacao.KeyDown

        ' F5 reuses the operation button's click handler instead of repeating its logic here.
        If e.KeyCode = Keys.F5 Then
            btnOperacao.PerformClick()
        End If

    End Sub

#End Region
    Private Sub Alterar()
        ' Editing is entered only when the Edit button is enabled. ControlarBotoes(3) switches the
        ' buttons to the editing state before focus moves to the code box.
        If btn_Editar.Enabled = True Then
            ControlarBotoes(3)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If
        End If
    End Sub

    Private Sub Cancelar()
        ' When lbl_Cod holds a numeric code, the saved record is reloaded through
        ' Codigo_Pesquisado and Localizar, discarding unsaved edits. Otherwise Type_Cast(Me) runs
        ' and the buttons return to state 1.
        If IsNumeric(lbl_Cod.Text) Then

            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

        Else

            Type_Cast(Me)

            ControlarBotoes(1)

        End If
    End Sub
    ''' <summary>
    ''' Reads the settings for the current filial and empresa. The four fields are assigned only
    ''' when a row exists, so without a row they keep their previous values.
    ''' </summary>
    Private Sub CarregarConfiguracoesFinanceiras()

        Dim Sql_ As New StringBuilder
        Dim Rst_ As New Recordset

        Sql_.Append("SELECT X_CONTA_CREDITO_OBRIGATORIO, X_CONTA_DEBITO_OBRIGATORIO, ")
        Sql_.Append("       X_HISTORICO_OBRIGATORIO_CR, NR_ULTIMO_DOCUMENTO_CR ")
        Sql_.Append("  FROM dbo.SEL_FINANCEIRO_CONFIGURACOES ")
        Sql_.Append($"WHERE CD_FILIAL = {_codigoFilial} ")
        Sql_.Append($"  AND CD_EMPRESA = {Codigo_Empresa}")

        Try
            With Rst_
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The client-side cursor set above makes RecordCount report the real number of
                ' rows that the checks below rely on.
                .Open(Sql_.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                If .RecordCount > 0 Then
                    _contaCreditoObrigatoria = .Fields("X_CONTA_CREDITO_OBRIGATORIO").Value
                    _contaDebitoObrigatoria = .Fields("X_CONTA_DEBITO_OBRIGATORIO").Value
                    _historicoObrigatorio = .Fields("X_HISTORICO_OBRIGATORIO_CR").Value
                    ' LongValue turns a null into 0, and CarregarDadosPadroes treats 0 as "no
                    ' number to suggest".
                    _numeroUltimoDocumento = LongValue(.Fields("NR_ULTIMO_DOCUMENTO_CR"), 0)
                End If
            End With
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento:  {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        Finally
            ' A State of 1 means the recordset is open, so a failed Open is not followed by a
            ' second error from Close.
            If Rst_.State = 1 Then Rst_.Close()
            Rst_ = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Finds the client's debit account. Companies that generate accounting accounts automatically
    ''' match plan accounts by tax or registration number; other companies read the account linked
    ''' to the entity. The result always overwrites the debit account box, blanking it when nothing
    ''' is found or the client code is not numeric.
    ''' </summary>
    Private Sub CarregarContaDebitoCliente()

        Dim codigoConta As String = ""
        Dim descricaoConta As String = ""
        Dim sql As StringBuilder
        Dim rst As Recordset

        If IsNumeric(txt_Cliente.Text) Then

            sql = New StringBuilder

            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                Dim sql_Empresa_Estrangeira As New StringBuilder

                Dim Rst_Empresa_Estrangeira As New Recordset

                sql_Empresa_Estrangeira.Append("SELECT CLIENTES.NR_CPFCNPJ, CLIENTES.NR_REGISTRO_INTERNACIONAL, CIDADES.X_ESTRANGEIRA ")
                sql_Empresa_Estrangeira.Append("  FROM TBL_ENTIDADES CLIENTES ")
                sql_Empresa_Estrangeira.Append("  JOIN TBL_ENDERECO_CIDADES CIDADES ")
                sql_Empresa_Estrangeira.Append("    ON CLIENTES.CD_CIDADE = CIDADES.CD_CIDADE ")
                sql_Empresa_Estrangeira.Append($"WHERE CLIENTES.CD_ENTIDADE = {txt_Cliente.Text}")

                Try
                    With Rst_Empresa_Estrangeira
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        .Open(sql_Empresa_Estrangeira.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                        ' If the client row is not returned (the join to the cities table also
                        ' requires a matching city), sql stays empty and the second query is
                        ' skipped.
                        If .RecordCount > 0 Then
                            sql.Append("SELECT CD_CONTA, DS_CONTA ")
                            sql.Append("  FROM TBL_CONTABIL_PLANO_CONTAS ")
                            sql.Append($"WHERE (CD_EMPRESA = {Codigo_Empresa}) ")
                            sql.Append($"   AND (X_ATRIBUTO = 1) ")

                            ''Propriedade para definir a busca por Estrangeira ou não!!
                            If .Fields("X_ESTRANGEIRA").Value Then
                                ' For a foreign client, a registration number that already
                                ' contains a dot is matched as is. Otherwise both the
                                ' Formata_RegistroInternacional form and the raw form are
                                ' accepted, since the plan may hold either.
                                If .Fields("NR_REGISTRO_INTERNACIONAL").Value.ToString.Contains(".") Then
                                    sql.Append($" AND (NR_CPFCNPJ = '{.Fields("NR_REGISTRO_INTERNACIONAL").Value.ToString.Replace("'", "''")}')")
                                Else
                                    sql.Append($"  AND ( ")
                                    sql.Append($"         (NR_CPFCNPJ = '{CStr(Formata_RegistroInternacional(.Fields("NR_REGISTRO_INTERNACIONAL").Value.ToString)).Replace("'", "''")}') OR ")
                                    sql.Append($"         (NR_CPFCNPJ = '{.Fields("NR_REGISTRO_INTERNACIONAL").Value.ToString.Replace("'", "''")}') ")
                                    sql.Append($"      )")
                                End If
                            Else
                                '' Verifica se a empresa vai usar conta do cliente no plano de contas da matriz
                                If retornarValorConsulta(Of Boolean)($"SELECT X_USA_CONTA_CTB_MATRIZ_FILIAL FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False) Then
                                    ' With the matrix-account flag set, only the first 10
                                    ' characters of the CPF/CNPJ are matched with LIKE, so the
                                    ' accounts of several CPF/CNPJ values sharing that prefix can
                                    ' match. For example, a stored "12.345.678/0001-90" searches
                                    ' for "%12.345.678%".
                                    sql.Append($" AND (NR_CPFCNPJ Like '%{Mid(.Fields("NR_CPFCNPJ").Value.ToString, 1, 10).Replace("'", "''")}%')")
                                Else
                                    sql.Append($" AND (NR_CPFCNPJ = '{.Fields("NR_CPFCNPJ").Value.ToString.Replace("'", "''")}')")
                                End If

                            End If

                        End If


                    End With
                Catch ex As Exception
                    ' Clearing the builder after a failure stops the account query below from
                    ' running with a partial WHERE clause.
                    sql.Length = 0
                    Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
                Finally
                    If Rst_Empresa_Estrangeira.State = 1 Then Rst_Empresa_Estrangeira.Close()
                    Rst_Empresa_Estrangeira = Nothing
                End Try

            Else

                ' Without automatic account generation, the account is the one tied to the entity
                ' for this company, joined to the plan on both account code and company.
                sql.Append("SELECT CONTA_CONTABEIS.CD_CONTA_CTB_CLI AS CD_CONTA, PLANO_CONTAS.DS_CONTA ")
                sql.Append("  FROM TBL_ENTIDADES_CONTA_CONTABEIS CONTA_CONTABEIS ")
                sql.Append("  JOIN TBL_CONTABIL_PLANO_CONTAS PLANO_CONTAS ")
                sql.Append("    ON CONTA_CONTABEIS.CD_CONTA_CTB_CLI = PLANO_CONTAS.CD_CONTA ")
                sql.Append("   AND CONTA_CONTABEIS.CD_EMPRESA = PLANO_CONTAS.CD_EMPRESA ")
                sql.Append($"WHERE CONTA_CONTABEIS.CD_ENTIDADE = {txt_Cliente.Text}")
                sql.Append($"  AND CONTA_CONTABEIS.CD_EMPRESA = {Codigo_Empresa}")

            End If


            ' An empty builder means no lookup was possible, so the boxes below are cleared
            ' instead.
            If sql.Length > 0 Then
                rst = New Recordset
                Try

                    With rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        .Open(sql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                        ' Only the first row is used when more than one account matches.
                        If .RecordCount > 0 Then
                            codigoConta = .Fields("CD_CONTA").Value.ToString
                            descricaoConta = .Fields("DS_CONTA").Value.ToString
                        End If

                    End With
                Catch ex As Exception
                    Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento:  {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
                Finally
                    If rst.State = 1 Then rst.Close()
                    rst = Nothing
                End Try
            End If

        End If


        ' These lines run on every path, so a failed or empty lookup leaves the debit account
        ' blank and its error icon cleared.
        txt_Conta_Debito.Text = codigoConta
        lbl_Conta_Debito.Text = descricaoConta
        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
    End Sub
    ''' <summary>
    ''' Fills the logged-in filial and suggests the next document number. For example, a last number
    ''' of 120 gives 121. When the last number is 0, the document box is left unchanged.
    ''' </summary>
    Private Sub CarregarDadosPadroes()
        txt_Filial.Text = Codigo_Filial
        lbl_Filial.Text = Ds_Filial_Logada

        If _numeroUltimoDocumento > 0 Then
            txt_Documento.Text = _numeroUltimoDocumento + 1
        End If
    End Sub

    ''' <summary>
    ''' Loads the defaults of the chosen operation for third-party titles. LEFT JOINs keep the
    ''' operation row even when a related carteira, account, history, table or bank account is
    ''' missing.
    ''' </summary>
    Private Sub CarregarDadosOperacao()

        Dim str_SQL As New StringBuilder
        Dim rst As New Recordset

        If IsNumeric(txtOperacao.Text) Then

            str_SQL.Append("SELECT CD_CARTEIRA_TITULO_TERCEIRO,TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA, CD_CONTA_CONTABIL_TITULO_TERCEIRO,CONTA_CONTABIL_TERCEIRO.DS_CONTA ,CD_HISTORICO_CONTABIL_TITULO_TERCEIRO,HISTORICO_CONTABIL_TERCEIRO.DS_HISTORICO, CD_TABELA_CONTABIL_TITULO_TERCEIRO, TABELA_CONTABIL_TERCEIRO.DS_TABELA_CONTABIL,TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE, TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE ")
            str_SQL.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ")
            str_SQL.Append("LEFT JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CARTEIRA_TITULO_TERCEIRO ")
            str_SQL.Append("LEFT JOIN TBL_CONTABIL_PLANO_CONTAS AS CONTA_CONTABIL_TERCEIRO ON CONTA_CONTABIL_TERCEIRO.CD_CONTA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CONTABIL_TITULO_TERCEIRO AND ")
            str_SQL.Append("                                                                  CONTA_CONTABIL_TERCEIRO.CD_EMPRESA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_EMPRESA ")
            str_SQL.Append("LEFT JOIN TBL_CONTABIL_HISTORICO AS HISTORICO_CONTABIL_TERCEIRO ON HISTORICO_CONTABIL_TERCEIRO.CD_HISTORICO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_HISTORICO_CONTABIL_TITULO_TERCEIRO ")
            str_SQL.Append("LEFT JOIN TBL_CONTABIL_TABELA_CONTABIL AS TABELA_CONTABIL_TERCEIRO ON TABELA_CONTABIL_TERCEIRO.CD_TABELA_CONTABIL = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_TABELA_CONTABIL_TITULO_TERCEIRO ")
            str_SQL.Append("LEFT JOIN TBL_FINANCEIRO_CONTA_CORRENTE ON TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_CONTA_CORRENTE ")
            str_SQL.Append($"WHERE TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = {txtOperacao.Text}")

            Try
                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(str_SQL.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                    ' Each code and description pair is written only when its code is not null, so
                    ' fields with no default keep whatever the user already typed.
                    If .RecordCount > 0 Then

                        If Not IsDBNull(.Fields("CD_CARTEIRA_TITULO_TERCEIRO").Value) Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA_TITULO_TERCEIRO").Value
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        End If

                        If Not IsDBNull(.Fields("CD_CONTA_CONTABIL_TITULO_TERCEIRO").Value) Then
                            txt_Conta_Credito.Text = .Fields("CD_CONTA_CONTABIL_TITULO_TERCEIRO").Value
                            lbl_Conta_Credito.Text = .Fields("DS_CONTA").Value
                        End If

                        If Not IsDBNull(.Fields("CD_HISTORICO_CONTABIL_TITULO_TERCEIRO").Value) Then
                            txt_Historico.Text = .Fields("CD_HISTORICO_CONTABIL_TITULO_TERCEIRO").Value
                            lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        End If

                        If Not IsDBNull(.Fields("CD_TABELA_CONTABIL_TITULO_TERCEIRO").Value) Then
                            txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL_TITULO_TERCEIRO").Value
                            lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        End If

                        If Not IsDBNull(.Fields("CD_CONTA_CORRENTE").Value) Then
                            txtContaCorrenteBaixa.Text = .Fields("CD_CONTA_CORRENTE").Value
                            lblContaCorrenteBaixa.Text = .Fields("DS_CONTA_CORRENTE").Value
                        End If

                    End If
                End With
            Catch ex As Exception
                ' Errors are reported and the form keeps the values filled so far. The Finally
                ' block closes the recordset only if it was opened.
                Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento:  {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            Finally
                If rst.State = 1 Then rst.Close()
                rst = Nothing
            End Try

        End If

    End Sub

End Class
