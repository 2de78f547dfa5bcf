' Supports multiple settlement of financial titles on this form through three paths: settling by a
' chosen settlement model, using an entity's open advance balance, and picking an accounting
' table. The advance path has several steps: the combo handler reads the entity from
' frm_Financeiro_Baixa_Titulos, gets its balance, asks the user, and then stores
' cdContaAdiantamento, vlSaldoContaAdiantamento and RealizaBaixaAdiantamento. Every advance query
' takes its direction from that form's selected tab: "Contas a Receber" reads client advances, and
' any other tab reads supplier advances.
Imports Mivorio.Empresarial

Partial Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

#Region " Declarações "

#Region "PRIVADOS DO ADIANTAMENTO"

#End Region

#End Region

#Region "Procedimentos"

    Private Sub btn_Modelo_Baixa_Click(sender As Object, e As EventArgs) Handles btn_Modelo_Baixa.Click
        Dim cancel As ComponentModel.CancelEventArgs = New ComponentModel.CancelEventArgs
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo de Baixa."
            Application.DoEvents()

            ' A new empty model is assigned before the search opens, so a model from an earlier
            ' click is never settled again.
            ModeloBaixa = New Modelo_Baixa_Titulos
            Variaveis.frm_Nome = Name & "_Pesquisa"
            Centra_Pesquisa(frm_PesqModelo_Baixa_Titulos, "frm_Modelo_Baixa_Titulos", False, False)

            ' There are three outcomes. With the flag set and items present, the user confirms and
            ' then settles. With the flag set but no items, a warning is shown. With the flag
            ' clear, no model was selected.
            If Not IsNothing(ModeloBaixa.Itens) And X_Modelo_Baixa_Titulo Then
                If MsgBox("Confirma Baixar o Lançamento de Acordo com o Modelo de Baixa de Título Selecionado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Baixar_Titulos_Via_Modelo_Baixa()
            Else
                If X_Modelo_Baixa_Titulo Then
                    MsgBox("O Modelo de Baixa selecionado não possui itens cadastrados!" & Environment.NewLine & "Verifique os itens no cadastro do modelo selecionado ou selecione outro modelo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    MsgBox("Nenhum modelo de baixa foi selecionado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' The flag is cleared on every exit, including the Exit Sub branches and errors, so
            ' the next click starts unflagged.
            X_Modelo_Baixa_Titulo = False
        End Try
    End Sub

    ''' <summary>
    ''' The comparison is strict. A balance of 100 against an advance of 80 gives True, and a
    ''' balance of 80 against 80 gives False.
    ''' </summary>
    Private Function VerificaAdiantamentoMenorQueSaldo(saldo As Decimal, codigoEntidade As String) As Boolean
        Return saldo > BuscarAdiantamento(codigoEntidade)
    End Function

    ''' <summary>
    ''' The global flag decides whether the advance is summed across all branches of the company or
    ''' only the current branch.
    ''' </summary>
    Private Function BuscarAdiantamento(codigoEntidade As String) As Decimal
        Dim adiantamento As Decimal

        If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
            adiantamento = BuscaValorAdiantamentoTodasFiliais(codigoEntidade)
        Else
            adiantamento = BuscaValorAdiantamentoPorFilial(codigoEntidade)
        End If

        Return adiantamento
    End Function

    Private Function VerificarBaixarAdiantamento(contaCorrente As String)
        ' AndAlso skips the database query unless the combo's second item (index 1) is selected.
        Return cmb_Baixa_Adto_Cliente.SelectedIndex = 1 AndAlso VerificarContaCorrentePossuiAdiantamento(contaCorrente)
    End Function

    Private Function VerificarContaCorrentePossuiAdiantamento(contaCorrente As String) As Boolean
        Dim repositorio = New Repositorio.RepositorioBase()

        ' Single quotes in the account code are doubled so the value stays inside the SQL string
        ' literal.
        Dim query = $"SELECT X_CONTA_ADIANTAMENTO FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = '{Replace(contaCorrente, "'", "''")}'"

        Return repositorio.BuscarPorQuery(Of Boolean)(query)
    End Function

    Private Function BuscaValorAdiantamentoPorFilial(codigoEntidade As String) As Decimal
        Dim saldo As Decimal
        Dim repositorio As New Repositorio.RepositorioBase()

        ' For receivables the balance is entries minus exits, and for payables it is exits minus
        ' entries, so an open advance is positive either way. For example, client entries of 500
        ' and exits of 200 give 300. ISNULL returns 0 when the entity has no advance rows.
        If frm_Financeiro_Baixa_Titulos.tab_Titulos.SelectedTab.Text = "Contas a Receber" Then
            saldo = repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(VL_ENTRADA - VL_SAIDA), 0) from TBL_ENTIDADES_ADIANTAMENTOS where CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial} AND CD_ENTIDADE = '{Replace(codigoEntidade, "'", "''")}' AND X_ADTO_CLIENTE = 1")
        Else
            saldo = repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(VL_SAIDA - VL_ENTRADA), 0) from TBL_ENTIDADES_ADIANTAMENTOS where CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial} AND CD_ENTIDADE = '{Replace(codigoEntidade, "'", "''")}' AND X_ADTO_FORNECEDOR = 1")
        End If

        Return saldo
    End Function

    Private Function BuscaValorAdiantamentoTodasFiliais(codigoEntidade As String) As Decimal
        Dim saldo As Decimal
        Dim repositorio As Repositorio.RepositorioBase = New Repositorio.RepositorioBase()

        ' The queries here match BuscaValorAdiantamentoPorFilial but without the CD_FILIAL filter.
        If frm_Financeiro_Baixa_Titulos.tab_Titulos.SelectedTab.Text = "Contas a Receber" Then
            saldo = repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(VL_ENTRADA - VL_SAIDA), 0) from TBL_ENTIDADES_ADIANTAMENTOS where CD_EMPRESA = {Codigo_Empresa} AND CD_ENTIDADE = '{Replace(codigoEntidade, "'", "''")}' AND X_ADTO_CLIENTE = 1")
        Else
            saldo = repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(VL_SAIDA - VL_ENTRADA), 0) from TBL_ENTIDADES_ADIANTAMENTOS where CD_EMPRESA = {Codigo_Empresa} AND CD_ENTIDADE = '{Replace(codigoEntidade, "'", "''")}' AND X_ADTO_FORNECEDOR = 1")
        End If

        Return saldo
    End Function

    Private Function BuscarContaCorrenteAdiantamento(codigoEntidade As String) As String
        Dim repositorio As Repositorio.RepositorioBase = New Repositorio.RepositorioBase()
        ' The flag column defaults to suppliers and switches to clients only on the receivables
        ' tab. The query does not filter by branch.
        Dim campoTipo As String = "X_ADTO_FORNECEDOR"
        If frm_Financeiro_Baixa_Titulos.tab_Titulos.SelectedTab.Text = "Contas a Receber" Then campoTipo = "X_ADTO_CLIENTE"
        Return repositorio.BuscarPorQuery(Of String)($"SELECT CD_CONTA_CORRENTE_ENTRADA FROM TBL_ENTIDADES_ADIANTAMENTOS where CD_EMPRESA = {Codigo_Empresa} AND CD_ENTIDADE = '{Replace(codigoEntidade, "'", "''")}' AND {campoTipo} = 1")
    End Function

    Private Sub cmb_Baixa_Adto_Cliente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Baixa_Adto_Cliente.SelectedIndexChanged


        ' Any other combo text, or UtilizaAdiantamentoEntidade being off, falls to the Else
        ' branch, which turns off advance settlement and clears the account fields.
        If cmb_Baixa_Adto_Cliente.Text = "Sim" AndAlso UtilizaAdiantamentoEntidade Then
            ' An empty entity code gives 0 without querying, so no prompt appears.
            Dim valorAdiantamento As Decimal = If(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text <> "", BuscarAdiantamento(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text), 0D)
            Dim repositorio As Repositorio.RepositorioBase = New Repositorio.RepositorioBase()

            Dim cliente = ""

            If valorAdiantamento > 0D Then

                If frm_Financeiro_Baixa_Titulos.tab_Titulos.SelectedTab.Text = "Contas a Receber" Then
                    cliente = "cliente"
                Else
                    cliente = "fornecedor"
                End If

                ' The prompt appears only while _vlSaldoContaAdiantamento is zero. AndAlso skips
                ' the MsgBox otherwise. vbDefaultButton2 makes "No" the default answer.
                If _vlSaldoContaAdiantamento = 0D AndAlso MsgBox($"Atenção! O {cliente} atual possui adiantamento em aberto." & vbCr & "Saldo de Adiantamentos em Aberto: " & valorAdiantamento & vbCr & "Deseja usar o saldo de adiantamento?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Dim contaCorrente As String = BuscarContaCorrenteAdiantamento(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text)

                    ' The advance state is stored even when no account is found; only the text
                    ' fields depend on contaCorrente.
                    cdContaAdiantamento = contaCorrente
                    vlSaldoContaAdiantamento = valorAdiantamento
                    RealizaBaixaAdiantamento = True

                    If (contaCorrente IsNot Nothing) Then
                        txt_Conta_Corrente_Baixa.Text = contaCorrente
                        ' The account description is read from the view, filtered by the current
                        ' branch and company, while the account itself was found without a branch
                        ' filter.
                        lbl_Conta_Corrente_Baixa.Text = repositorio.BuscarPorQuery(Of String)($"SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = '{Replace(contaCorrente, "'", "''")}') AND (CD_FILIAL = {Codigo_Filial}) AND (CD_EMPRESA = {Codigo_Empresa})")
                    Else
                        txt_Conta_Corrente_Baixa.Text = ""
                        lbl_Conta_Corrente_Baixa.Text = ""
                    End If
                End If
            End If
        Else
            RealizaBaixaAdiantamento = False
            txt_Conta_Corrente_Baixa.Text = ""
            lbl_Conta_Corrente_Baixa.Text = ""
        End If
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try

            ' frm_Nome receives this form's name with a "_Tabela_Contabil" suffix before the
            ' accounting table search opens.
            Variaveis.frm_Nome = Name & "_Tabela_Contabil"
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Baixa_Titulos_Baixa_Multipla", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation is skipped and the label
            ' and error state are left as they are.
            If txtTabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, where it is concatenated without quotes. Empty
            ' or non-numeric text clears the label and the error instead.
            If IsNumeric(txtTabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()
                Dim Rs As New ADODB.Recordset

                Rs.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is set so that RecordCount returns a real count for the
                ' check below.
                Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim sSql As String
                sSql = "SELECT DS_TABELA_CONTABIL " & _
                      "FROM DBO.SEL_CONTABIL_TABELA_CONTABIL " & _
                      "WHERE CD_TABELA_CONTABIL = " & txtTabelaContabil.Text & " "

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rs, sSql)
                sSql = String.Empty

                ' With no matching table, the error icon is shown and e.Cancel keeps focus in the
                ' text box until the user enters a valid code.
                If Rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "Nenhuma Tabela Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblTabelaContabil.Text = Rs("DS_TABELA_CONTABIL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rs.Close()
                Rs = Nothing
            Else
                lblTabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region
End Class
