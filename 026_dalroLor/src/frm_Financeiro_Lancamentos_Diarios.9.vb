' Validates and looks up the typed codes of a daily cash-entry form and opens the helper forms
' around it. Each numeric code is checked with a client-side ADODB query over CnBanco, filtered by
' Codigo_Empresa, which fills the matching description label or marks the box through
' Provider_Erro and cancels the focus change. Before a search or detail form opens, the shared
' frm_Nome or frm_Chamou is set to this form's name, sometimes with a suffix such as "_Entrada" or
' "_Moeda". A typed entry code is filtered by the status-bar period, the user's rights and the
' branch, and then either loads through Localizar or resets the form through Novo(0).
Imports ADODB
Imports jalneMex
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Usuarios

Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

#Region "Validating"
    ''' <summary>
    ''' Checks the inbound ledger account. A checking account must be chosen first, and the account
    ''' may not equal the outbound one. A numeric code is then looked up among active accounts of
    ''' the current company, any other non-empty text opens the chart-of-accounts search, and an
    ''' empty box just clears the description.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Entrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_Entrada.Validating
        Try
            ' Without a checking account the typed code is wiped and the checking-account box is
            ' marked, but e.Cancel stays False, so focus may still leave.
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                txt_Conta_Contabil_Entrada.Text = ""
                Exit Sub
            ElseIf txt_Conta_Contabil_Entrada.Text <> "" Then
                ' Reached only for non-empty text, so two empty boxes never count as equal.
                ' Comparison is an exact string match, so "10" and "010" pass as different.
                If txt_Conta_Contabil_Entrada.Text.Equals(txt_Conta_Contabil_Saida.Text) Then
                    lbl_Conta_Contabil_Entrada.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "Conta Contábil já informada para Saída", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
            ' The outcomes below either mark the box again or repeat this empty-message call.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Conta_Contabil_Entrada.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Entrada."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()
                Dim rRecordsetConta_Contabil As New Recordset
                Dim aSQL_Conta_Contabil As String
                Dim aRecordsetConta_Contabil As Recordset = rRecordsetConta_Contabil
                With aRecordsetConta_Contabil
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The code is concatenated unquoted, which is why this branch runs only after
                    ' IsNumeric; only rows with X_TIPO = 0 and X_ATIVO = 1 count as found.
                    aSQL_Conta_Contabil = "SELECT DS_CONTA " & _
                                          "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                          "WHERE CD_CONTA = " & txt_Conta_Contabil_Entrada.Text & " " & _
                                          "AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                                          "AND (X_TIPO = 0) AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rRecordsetConta_Contabil, aSQL_Conta_Contabil)
                    ' The SQL text is cleared once the recordset is open; RecordCount below relies
                    ' on the client-side cursor set above.
                    aSQL_Conta_Contabil = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a known account code is typed or
                        ' the text is removed.
                        e.Cancel = True
                    Else
                        lbl_Conta_Contabil_Entrada.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rRecordsetConta_Contabil = Nothing
                aRecordsetConta_Contabil = Nothing
            ElseIf txt_Conta_Contabil_Entrada.Text <> "" Then
                frm_Nome = Me.Name & "_Entrada"
                Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)
                If IsNumeric(txt_Conta_Contabil_Entrada.Text) = False Then
                    txt_Conta_Contabil_Entrada.Text = ""
                    lbl_Conta_Contabil_Entrada.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Conta_Contabil_Entrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            ' Any error also cancels validation, so focus stays in the box after Trata_Erros
            ' reports it.
            e.Cancel = True
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same "_Entrada" search as typed text does and then re-checks the box.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Entrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil_Entrada.Click
        Try
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente de Saída é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Corrente.Text = ""
                Exit Sub
            End If
            frm_Nome = Me.Name & "_Entrada"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)
            ' The validator is called with a new CancelEventArgs that is then dropped, so a Cancel
            ' set here does not hold focus; it still fills the label or marks the box.
            txt_Conta_Contabil_Entrada_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only marks or unmarks the document box; it never sets e.Cancel, so an empty document does
    ''' not stop focus from leaving.
    ''' </summary>
    Private Sub txt_Documento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating
        Try
            If txt_Documento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Documento.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_Documento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Does nothing unless lbl_Cod shows a number; frm_Chamou tells the opened detail form
        ' which form called it.
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    ''' <summary>
    ''' Needs a numeric lbl_Cod; frm_Nome is passed as the second argument as well as being set
    ''' globally.
    ''' </summary>
    Private Sub mnu_Consulta_Lancamentos_Contabeis_Click(sender As Object, e As EventArgs) Handles mnu_Consulta_Lancamentos_Contabeis.Click
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' The key in Cd_Campo_Pesq opens the managerial-account search, the same as clicking
            ' its button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to txt_Conta_Gerencial.KeyPress. The typed character's code is passed through Numeros
    ''' and the returned code replaces the keystroke.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up an active managerial account of the current company. On a hit it also copies the
    ''' account's default history code and description into the history fields.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                Dim rRecordsetConta_Gerencial As New Recordset
                Dim aSQL_Conta_Gerencial As String
                Dim aRecordsetConta_Gerencial As Recordset = rRecordsetConta_Gerencial
                With aRecordsetConta_Gerencial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    aSQL_Conta_Gerencial = "SELECT DS_CONTA_GERENCIAL, CD_HISTORICO, DS_HISTORICO " & _
                                           "FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                                           "WHERE X_ATIVO = 1 AND CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rRecordsetConta_Gerencial, aSQL_Conta_Gerencial)
                    aSQL_Conta_Gerencial = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        ' History fields are written only when the view returns non-null values,
                        ' so an account with no default history keeps whatever history was already
                        ' typed.
                        If Not IsDBNull(.Fields("CD_HISTORICO").Value) Then
                            txt_Historico.Text = .Fields("CD_HISTORICO").Value
                        End If
                        If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then
                            lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        End If
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rRecordsetConta_Gerencial = Nothing
                aRecordsetConta_Gerencial = Nothing
            Else
                lbl_Conta_Gerencial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            e.Cancel = True
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The trailing argument is 0 here, unlike the 1 passed for the account box.
    ''' </summary>
    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Finds an existing entry by its code. The query is narrowed by the period in the status bar,
    ''' by the user's right to see other users' entries, and by branch for non-administrators. A hit
    ''' then passes an employee-entity check before Localizar loads it.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Holds the optional " AND (...)" clauses appended at the end of the WHERE text.
            Dim aSQL_Condicao_Lancamento = ""

            If IsNumeric(txt_Codigo.Text) Then
                Dim rRecordset As New Recordset
                Dim aRecordset As Recordset = rRecordset
                Dim aSQL_Lancamento As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With aRecordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The period text must hold a date in characters 1–10 and another from
                    ' character 14 on; the date filter is added only when both parse.
                    If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) = True And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) = True Then
                        ' Both ends are rewritten as yyyy-MM-dd with style 102, and DT_LANCAMENTO
                        ' is cut to a DATE, so entries made any time on the last day still match.
                        aSQL_Condicao_Lancamento &= " AND (CONVERT(DATE, DT_LANCAMENTO) BETWEEN " & _
                                    "CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND " & _
                                    "CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If

                    ' Codigo_Usuario is parsed with Integer.Parse, so non-numeric text throws and
                    ' ends in the Catch below.
                    Dim usuario = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(Integer.Parse(Codigo_Usuario))

                    If Not usuario.VisualizarLancamentosFinanceirosOutrosUsuarios Then
                        aSQL_Condicao_Lancamento += String.Format(" AND (CD_USUARIO = {0})", usuario.Codigo)
                    End If

                    ' For code 125, company 1, a non-administrator in branch 3 with no other
                    ' filters, the WHERE reads (CD_LANCAMENTO = 125) AND (CD_EMPRESA = 1) AND
                    ' (CD_FILIAL = 3); administrators drop the branch clause.
                    aSQL_Lancamento = String.Format("SELECT CD_LANCAMENTO, CD_ENTIDADE " +
                                                    "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " +
                                                    "WHERE (CD_LANCAMENTO = {0}) AND (CD_EMPRESA = {1}) {2} {3}",
                                                    txt_Codigo.Text,
                                                    Codigo_Empresa,
                                                    If(usuario.Administrador, "", String.Format("AND (CD_FILIAL = {0})", Codigo_Filial)),
                                                    aSQL_Condicao_Lancamento)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rRecordset, aSQL_Lancamento)
                    aSQL_Lancamento = ""
                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado is set before the employee check, so it keeps this
                        ' code even when that check then clears the form.
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        ' A second user lookup, through a different service, controls the entity
                        ' check. When it returns Nothing, the entry loads with no such check.
                        Dim usuarioBanco As GerenciadorEmpresa.Usuario = _buscarUsuarioServico.BuscarUsuarioId(CType(Codigo_Usuario, Integer))
                        If usuarioBanco IsNot Nothing AndAlso
                           usuarioBanco.VisualizarLancamentosOutrosFuncionarios = False Then
                            Call ValidarEntidadeLancamentoOutrosFuncionarios(.Fields("CD_ENTIDADE").Value, usuarioBanco.CodigoEntidadeFuncionario)
                        Else
                            Localizar()
                        End If
                    Else
                        Call LimpaCamposNenhumRegistroEncontrado()
                    End If
                    .Close()
                End With
                rRecordset = Nothing
                aRecordset = Nothing
            End If
            ' Runs after both numeric and non-numeric text, but is skipped when an exception jumps
            ' to the Catch.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a found entry may be shown. Entries whose entity is not an employee load
    ''' normally. Employee entities load only when they are the logged-in user's own employee
    ''' entity; otherwise the form acts as if nothing was found.
    ''' </summary>
    Private Sub ValidarEntidadeLancamentoOutrosFuncionarios(codigoEntidade As Integer, codigoEntidadeFuncionarioUsuarioLogado As Integer)
        If _buscaEntidadeServico.BuscarEntidade(codigoEntidade).Funcionario Then
            If codigoEntidade <> codigoEntidadeFuncionarioUsuarioLogado Then
                LimpaCamposNenhumRegistroEncontrado()
            Else
                Localizar()
            End If
        Else
            Localizar()
        End If
    End Sub

    ''' <summary>
    ''' Shared "not found" path: warns, refocuses and empties the search box, then resets the form
    ''' through Novo(0).
    ''' </summary>
    Private Sub LimpaCamposNenhumRegistroEncontrado()
        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        ' Focus is moved only when the box is enabled, since Focus on a disabled control does
        ' nothing.
        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
        txt_Codigo.Text = ""
        Call Novo(0)
    End Sub
#End Region

#Region "Click"
    ''' <summary>
    ''' Works only when X_WebService is True and lbl_Cod holds a number. CInt then sends that entry
    ''' code, with both flags True, to LctoCtb_Lancamentos_Diarios, after Get_Exportacao_Arquivos
    ''' has run for the integration form.
    ''' </summary>
    Private Sub btn_Mivorio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Mivorio.Click
        Dim nMivorio_Tributario As Mivorio_Tributario
        Dim ClasseConexao As jalneMex.Conexao
        If X_WebService = True Then
            If IsNumeric(lbl_Cod.Text) Then
                nMivorio_Tributario = New Mivorio_Tributario
                ClasseConexao = New jalneMex.Conexao
                ClasseConexao.CnBanco_Principal = CnBanco
                ClasseConexao.CnBanco_Log_Principal = CnBanco_Log
                ClasseConexao.X_Database_Log_Principal = X_Database_Log
                Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)
                With nMivorio_Tributario
                    .LctoCtb_Lancamentos_Diarios(CInt(lbl_Cod.Text), True, True)
                End With
            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Unlike the other buttons this one tests txt_Codigo rather than lbl_Cod before opening
        ' the change-log search.
        If IsNumeric(txt_Codigo.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
#End Region

#Region "GotFocus"
    Private Sub txt_Especie_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Especie.GotFocus
        Call ComFocus(Me, txt_Especie, "Espécie do Documento Fiscal.", 0)
    End Sub

    Private Sub txt_Especie_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Especie.LostFocus
        Call SemFocus(Me, txt_Especie, 1)
    End Sub

    Private Sub txt_Especie_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Especie.KeyPress
        ' Letras returns the character to keep; False is passed through as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the currency search through btn_Moeda_Click, which also
            ' refreshes the quote.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

#End Region

#Region "Validating"
    ''' <summary>
    ''' Looks up the currency, turns the foreign-value boxes on or off, and refreshes the quote.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try

            ' Quote and both amounts are cleared before any other check, so they are emptied even
            ' when the text equals txt_DescCampo and the method then exits.
            txt_VlCotacao.Text = ""
            txt_VlEntrada.Text = ""
            txt_VlSaida.Text = ""

            If txt_Moeda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()
                Dim rRecordset As New Recordset
                Dim aSQL_Moeda As String
                Dim aRecordset As Recordset = rRecordset
                With aRecordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    aSQL_Moeda = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rRecordset, aSQL_Moeda)
                    aSQL_Moeda = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Foreign-value boxes are turned on only for a currency that exists; an
                        ' unknown code leaves them as they were.
                        txtVlTituloMoedaEntrada.Enabled = True
                        lablVlTituloMoedaEntrada.Enabled = True
                        txtVlTituloMoedaSaida.Enabled = True
                        lablVlTituloMoedaSaida.Enabled = True
                    End If
                    .Close()
                End With
                rRecordset = Nothing
                aRecordset = Nothing
                ' Runs after any numeric code, found or not, but not for empty or non-numeric
                ' text.
                Call Get_Cotacao_Moeda()
            Else
                ' Clearing or typing non-numeric text disables the foreign-value inputs and their
                ' labels.
                lbl_Moeda.Text = ""
                txtVlTituloMoedaEntrada.Enabled = False
                lablVlTituloMoedaEntrada.Enabled = False
                txtVlTituloMoedaSaida.Enabled = False
                lablVlTituloMoedaSaida.Enabled = False
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            e.Cancel = True
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Click"
    ''' <summary>
    ''' Opens the generic search in currency mode, using the "_Moeda" suffix and
    ''' "frm_Financeiro_Moedas", then refreshes the quote.
    ''' </summary>
    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            Call Get_Cotacao_Moeda()
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
