' Handles field-level events on the accounts-payable title form for the credit and debit ledger
' accounts, the accounting history, the observations and reference fields, the search code and the
' currency field. Typed codes are looked up in the database through ADODB recordsets opened on the
' shared CnBanco connection, and the description is copied into the matching label. Non-numeric
' text opens a search form instead, after the shared frm_Nome or frm_Chamou values are set.
' Pressing Enter in the observations field drives the save, then the optional installment and
' cost-breakdown screens. Errors in every handler are routed to Trata_Erros with the handler's
' name.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the credit account on leaving the field. A numeric code is looked up, non-numeric
    ''' text opens the chart-of-accounts search, and empty text just clears the label and error.
    ''' </summary>
    Private Sub txt_Conta_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Credito.Validating
        Try
            ' Credit and debit must differ. For example, if both hold "1105", the label is
            ' cleared, the error is shown and the handler returns before any lookup. e.Cancel is
            ' not set, so focus may still leave the field.
            If txt_Conta_Credito.Text <> "" AndAlso txt_Conta_Credito.Text.Equals(txt_Conta_Debito.Text) Then
                lbl_Conta_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Conta Contábil já informada a Débito", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' An empty message is passed once the duplicate check passes, so an earlier
                ' duplicate warning on this field is replaced.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Only numeric text reaches the database query. Any other non-empty text is treated as
            ' a search request.
            If IsNumeric(txt_Conta_Credito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Crédito."
                ' DoEvents lets the status bar text repaint before the query runs.
                Application.DoEvents()

                Dim Reg As New ADODB.Recordset
                With Reg
                    .ActiveConnection = CnBanco
                    ' Value 3 is adUseClient. A client-side cursor gives a real RecordCount, which
                    ' the check below relies on.
                    .CursorLocation = 3

                    ' The account must belong to the current company and have X_TIPO = 0 and
                    ' X_ATIVO = 1. A code that exists but fails these filters is reported as not
                    ' found.
                    Dim Sql As String = _
                        "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                        "WHERE CD_CONTA = " & txt_Conta_Credito.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    ' Opens Reg with Sql, passing this handler's own name and the form name along
                    ' with the recordset.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Reg, Sql)
                    Sql = String.Empty

                    ' No row means an unknown or filtered-out code. Setting e.Cancel keeps focus
                    ' in the field until it is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else : lbl_Conta_Credito.Text = .Fields("DS_CONTA").Value : Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both branches, so every lookup opens
                    ' a fresh one.
                    .Close()
                    Reg = Nothing
                End With
            Else
                If txt_Conta_Credito.Text <> "" Then
                    ' The "_Credito" suffix on the shared frm_Nome is the only difference from the
                    ' debit path before the same search form is opened.
                    frm_Nome = Me.Name + "_Credito"
                    Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                    ' If the text is still not numeric once Centra_Pesquisa returns, the field,
                    ' label and error are all cleared.
                    If Not IsNumeric(txt_Conta_Credito.Text) Then
                        txt_Conta_Credito.Text = "" : lbl_Conta_Credito.Text = "" : Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else : lbl_Conta_Credito.Text = "" : Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search for the credit field, then re-runs its validation to fill
    ''' the label.
    ''' </summary>
    Private Sub btn_Conta_Credito_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Credito.Click
        Try
            frm_Nome = Me.Name + "_Credito"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            ' A fresh CancelEventArgs is passed, so a Cancel set inside validation does not affect
            ' focus here.
            Call txt_Conta_Credito_Validating(sender, New System.ComponentModel.CancelEventArgs())
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Debito.GotFocus
        ' The description text and the trailing number are passed to the shared ComFocus helper.
        ' The debit account field passes 1, while history, observations, reference, code and
        ' currency pass 0.
        ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)
    End Sub

    Private Sub txt_Conta_Debito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Debito.LostFocus
        SemFocus(Me, txt_Conta_Debito, 1)
    End Sub

    Private Sub txt_Conta_Debito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Debito.KeyDown
        Try
            ' The configured search key (Cd_Campo_Pesq) acts like clicking the debit search
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Debito_Click(sender, e)
            End If
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress
        ' Each typed character is replaced by Letras' result. Debit and history pass True and
        ' reference passes False.
        e.KeyChar = (Letras(e.KeyChar, True))
    End Sub

    ''' <summary>
    ''' Mirrors the credit validation with the sides swapped: it rejects a code equal to the credit
    ''' account, looks up numeric codes and sends other text to the search.
    ''' </summary>
    Private Sub txt_Conta_Debito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Debito.Validating
        Try
            If txt_Conta_Debito.Text <> "" AndAlso txt_Conta_Debito.Text.Equals(txt_Conta_Credito.Text) Then
                lbl_Conta_Debito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Conta Contábil já informada a Crédito", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Conta_Debito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Débito."
                Application.DoEvents()

                Dim Reg As New ADODB.Recordset
                With Reg
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Same filters as the credit query: company, X_TIPO = 0 and X_ATIVO = 1.
                    Dim Sql As String = _
                        "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                        "WHERE CD_CONTA = " & txt_Conta_Debito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Reg, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus on the debit field while the code is unknown.
                        e.Cancel = True
                    Else : lbl_Conta_Debito.Text = .Fields("DS_CONTA").Value : Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Reg = Nothing
                End With
            Else
                If txt_Conta_Debito.Text <> "" Then
                    ' The "_Debito" suffix marks the debit field on the shared frm_Nome before the
                    ' search opens.
                    frm_Nome = Me.Name + "_Debito"
                    Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                    ' The single-line If covers all three statements after Then, so the label and
                    ' error are cleared only when the text is still non-numeric.
                    If Not IsNumeric(txt_Conta_Debito.Text) Then txt_Conta_Debito.Text = "" : lbl_Conta_Debito.Text = "" : Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                Else : lbl_Conta_Debito.Text = "" : Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Debito_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Debito.Click
        Try
            frm_Nome = Me.Name + "_Debito"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            ' Re-validates after the search so a chosen code gets its description and the
            ' duplicate-credit check.
            Call txt_Conta_Debito_Validating(sender, New System.ComponentModel.CancelEventArgs())
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the observations field saves the record, moves focus on and may open the
    ''' installment and cost screens.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key keeps Enter from being inserted into the observations text.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod means the record has no code yet. Gravar(0) runs, and if
                ' the label is still non-numeric afterwards, the rest of the handler is skipped.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0) : If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    ' Existing records are saved only when the permission recordset allows
                    ' X_ALTERAR. The confirmation is asked only while btn_Editar is disabled, and
                    ' No is the default button.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If

                ' Inside the Enter branch this condition holds, so a Tab keystroke is always sent
                ' to move focus forward.
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB }")

                ' The installment prompt appears only while btn_Salvar is disabled and automatic
                ' installment generation is turned off.
                If Not btn_Salvar.Enabled Then
                    If X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber = False Then
                        If MsgBox("Deseja Informar as Parcelas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            btn_Detalhamento_Parcelas_Click(Me, e)

                            ' The cost-breakdown form opens only if btn_Custos is enabled after
                            ' the installment detail closes. frm_Chamou is set first so the form
                            ' receives this form's name.
                            If btn_Custos.Enabled Then
                                frm_Chamou = Me.Name : Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                            End If
                        End If
                    End If
                End If

            End If
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Referente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.GotFocus
        ComFocus(Me, txt_Referente, "Informações de Referência do Lançamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.LostFocus
        SemFocus(Me, txt_Referente, 1)
    End Sub

    Private Sub txt_Referente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Referente.KeyPress
        e.KeyChar = (Letras(e.KeyChar, False))
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Imported documents need a saved record, so nothing happens until lbl_Cod holds a number.
        If IsNumeric(lbl_Cod.Text) Then frm_Chamou = Me.Name : Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        ' Same rule as the import button: the cost-breakdown form opens only for a record with a
        ' numeric code.
        If IsNumeric(lbl_Cod.Text) Then frm_Chamou = Me.Name : Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
    End Sub

    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
    '----> Código do Histórico Contábil
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Historico_Click(sender, e)
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = (Letras(e.KeyChar, True))
    End Sub

    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            ' Text equal to the shared txt_DescCampo value skips validation entirely.
            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil." : Application.DoEvents()

                Dim Reg As New ADODB.Recordset
                With Reg
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Unlike the account queries, this lookup filters only by code and X_ATIVO,
                    ' not by company.
                    Dim Sql As String = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO " & _
                                        "WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Reg, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        ' An unknown or inactive code shows the error and cancels, so focus stays
                        ' in the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                    Else : lbl_Historico.Text = .Fields("DS_HISTORICO").Value : Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If : .Close()
                    Reg = Nothing
                End With
            Else
                If txt_Historico.Text <> "" Then
                    ' Both frm_Chamou and frm_Nome are set before the generic search form opens
                    ' for histories.
                    frm_Chamou = Me.Name : frm_Nome = Me.Name + "_Historicos"
                    ' frm_PesqPadrao is told which entity to search through the
                    ' "frm_Contabil_Historicos" argument.
                    Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

                    ' If the search returns without leaving a numeric code, the field, label and
                    ' error are cleared.
                    If Not IsNumeric(txt_Historico.Text) Then
                        txt_Historico.Text = "" : lbl_Historico.Text = "" : Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Historico.Text = "" : Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the history search. Unlike the account buttons, it does not call the Validating
    ''' handler afterwards.
    ''' </summary>
    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try
            frm_Chamou = Me.Name : frm_Nome = Me.Name + "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
    '----> FIM DO CAMPO
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub mnu_IntegracaoContabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_IntegracaoContabil.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Nome is set to this form's name and also passed as the search argument to the
            ' accounting-entries query form.
            frm_Nome = Me.Name : Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    '---> INÍCIO DO CAMPO
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character is passed to Numeros as its integer code and converted back, so Numeros
        ' decides which keys reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' The code field only searches: a numeric code loads a matching title, otherwise the form
    ''' resets to a new record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim Reg As New ADODB.Recordset : Dim Sql As String : Dim Periodo As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados." : Application.DoEvents()
                With Reg
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The period comes from the main form's status bar text: the first 10
                    ' characters are the start date and the text from position 14 is the end date.
                    ' When both parse, emission dates are filtered with CONVERT style 102 on
                    ' yyyy-MM-dd strings.
                    If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                        Periodo = " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & _
                                  "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If

                    ' The logged-in user is loaded on every search, since its flags decide which
                    ' titles this user may open.
                    Dim usuarioLogado As Usuario = (New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)).ObterUsuario(Integer.Parse(CStr(Codigo_Usuario)))

                    ' Users without permission to see other users' entries are limited to titles
                    ' with their own CD_USUARIO. The condition is appended to Periodo, so it
                    ' applies even when no date range was parsed.
                    If Not usuarioLogado.VisualizarLancamentosFinanceirosOutrosUsuarios Then
                        Periodo &= String.Format(" AND (CD_USUARIO = {0})", usuarioLogado.Codigo)
                    End If

                    ' Non-administrators are also limited to the current branch. For example, a
                    ' non-admin user 7 without that permission, searching code 15 in company 1 and
                    ' branch 2, gets WHERE (CD_LANCAMENTO = 15) AND (CD_EMPRESA = 1) AND
                    ' (CD_FILIAL = 2) AND (CD_USUARIO = 7).
                    Sql = String.Format("SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " & _
                             "WHERE (CD_LANCAMENTO = {0}) AND (CD_EMPRESA = {1}) {2} {3}",
                             txt_Codigo.Text, Codigo_Empresa, If(usuarioLogado.Administrador, "",
                             String.Format("AND (CD_FILIAL = {0})", Variaveis.Codigo_Filial)), Periodo)


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Reg, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' A found title's code goes into the shared Codigo_Pesquisado before
                        ' Localizar runs, so the record is loaded from that value.
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value : Call Localizar()
                    Else
                        ' A miss can come from any filter above, such as company, branch, user or
                        ' period, not only a wrong code.
                        MsgBox("Nenhum Registro Localizado!" + vbCrLf + "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        ' Clearing the code and calling Novo(0) leaves the form ready for a new
                        ' entry rather than showing stale data.
                        txt_Codigo.Text = "" : Call Novo(0)
                    End If

                    .Close()
                    Reg = Nothing
                End With
            End If
            ' "Pronto." is set on the normal path, including when the code was not numeric. It is
            ' skipped when an exception reaches the Catch.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '<--- FINAL DO CAMPO
    '---------------------------------------------------------------------------------------------------------------------- 

    '----------------------------------------------------------------------------------------------------------------------
    '---> INÍCIO DO CAMPO
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The search key in the currency field forwards to btn_Moeda_Click with the key
            ' event's arguments.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Moeda_Click(sender, e)
        Catch Excecao As Exception : Trata_Erros(Excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Same Numeros filter as the code field, so the currency field receives only what Numeros
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '<--- FINAL DO CAMPO
    '---------------------------------------------------------------------------------------------------------------------- 

End Class
