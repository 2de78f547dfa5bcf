' Validates and looks up the fields of the current-account transfer form: incoming account,
' accounting history, search code and operation code. Each lookup builds a SQL string from the
' typed code and the session globals (Codigo_Empresa, Codigo_Filial, Codigo_Usuario), opens a
' client-side ADODB recordset through Abrir_RecordSet, and either fills the matching description
' label or reports through Provider_Erro. Non-numeric text and the search buttons set frm_Nome to
' a caller-specific value before calling Centra_Pesquisa, so the two routes into each search
' behave alike. The operation code drives the label text and whether the entity panel is shown,
' and operation 7 also narrows the incoming-account lookup. Errors in the handlers are sent to
' Trata_Erros with the method name.
Imports System.ComponentModel
Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

    Private Sub txt_Conta_Corrente_Entrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente_Entrada.Validating
        Try
            ' An empty code shows the required-field message but leaves e.Cancel unset, so focus
            ' may still leave the box; only a numeric code with no match cancels the move.
            If txt_Conta_Corrente_Entrada.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "O Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Conta_Corrente_Entrada.Text = txt_DescCampo Then
            ElseIf IsNumeric(txt_Conta_Corrente_Entrada.Text) Then
                ' DoEvents lets the status bar repaint before the query blocks the UI thread; this
                ' handler never sets the status back afterwards.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Entrada."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below a real row count; with
                    ' a server-side cursor ADO can report -1 and the zero test would not detect a
                    ' miss.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Three query shapes share the same filters (active account, this company,
                    ' this branch or flagged for all branches) and differ only in access control:
                    ' none when no user code is set or Usa_Controle_Conta_Corrente is 0, by access
                    ' group when Cod_Grupo_Usuario is numeric, and by the individual user
                    ' otherwise.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " &
                                  "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                                  $"WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = {txt_Conta_Corrente_Entrada.Text}) " &
                                  $"AND (CD_FILIAL = {Codigo_Filial} OR X_EXIBIR_TODAS_FILIAIS = 1) " &
                                  $"AND (CD_EMPRESA = {Codigo_Empresa})"
                        Else
                            ' When the user has a numeric group code, the group's grants are used
                            ' instead of the user's own, so a user in a group never reaches the
                            ' per-user join.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, " &
                                      "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                      "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                      "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " &
                                      "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      $"WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = {Cod_Grupo_Usuario}) AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {txt_Conta_Corrente_Entrada.Text}) " &
                                      "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " &
                                      $"AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {Codigo_Filial} OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) " &
                                      $"AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa}) "
                            Else
                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, " &
                                      "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                      "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                      "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " &
                                      "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      $"WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = {Codigo_Usuario}) AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = {txt_Conta_Corrente_Entrada.Text}) " & "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " & $"AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = {Codigo_Filial} Or dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) " & $"And (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = {Codigo_Empresa}) "
                            End If
                        End If
                    Else
                        ' When Codigo_Usuario is 0 the lookup is the same unrestricted query as
                        ' the no-control branch above.
                        Sql = "Select DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " & "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & $"WHERE (X_ATIVO = 1) And (CD_CONTA_CORRENTE = {txt_Conta_Corrente_Entrada.Text}) " & $"And (CD_FILIAL = {Codigo_Filial} OR X_EXIBIR_TODAS_FILIAIS = 1) And (CD_EMPRESA = {Codigo_Empresa})"
                    End If

                    ' For operation 7 the incoming account must also be flagged as a
                    ' customer-advance account; this clause is appended to whichever query was
                    ' chosen. An empty or non-numeric operation code makes CDbl throw here, and
                    ' the Catch below reports it instead of running the lookup.
                    If CDbl(txt_Operacao.Text) = 7 Then Sql &= " And (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"

                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Sql)
                    Sql = ""
                    ' Zero rows means the code does not exist, is inactive, belongs to another
                    ' company or branch, or is not granted to this user or group; all of these
                    ' give the same message.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until a valid
                        ' code is entered.
                        e.Cancel = True
                    Else
                        ' Only the description is shown; CD_CONTA_CTB and DS_CONTA are selected
                        ' but not read in this handler.
                        lbl_Conta_Corrente_Entrada.Text = .Fields("DS_CONTA_CORRENTE").Value
                        ' The same Provider_Erro call with an empty message is used after every
                        ' successful lookup in this form.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            ElseIf txt_Conta_Corrente_Entrada.Text <> "" Then
                ' frm_Nome is set to the same value the button handler uses, so typing text and
                ' pressing the button open the account search the same way.
                frm_Nome = Name & "_Entrada"
                Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                ' If the field still does not hold a number once Centra_Pesquisa returns, the text
                ' and label are both emptied so no stale description stays next to an invalid
                ' code.
                If IsNumeric(txt_Conta_Corrente_Entrada.Text) = False Then
                    txt_Conta_Corrente_Entrada.Text = ""
                    lbl_Conta_Corrente_Entrada.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Conta_Corrente_Entrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Código da Conta Corrente de Entrda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The method name is appended so the error report shows which field's validation
            ' failed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Entrada_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Entrada.Click
        frm_Nome = Name & "_Entrada"
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub


    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same history search as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Historico_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the incoming-account validation, but with no access-control
    ''' variants: any active history code in TBL_CONTABIL_HISTORICO is accepted.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Historico.Text = txt_DescCampo Then
            ElseIf IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The query has no company or branch filter, so the same history codes apply
                    ' everywhere.
                    Sql = "SELECT DS_HISTORICO " & "FROM DBO.TBL_CONTABIL_HISTORICO " & "WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A numeric code with no active history cancels validation and keeps focus
                        ' in the field.
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            ElseIf txt_Historico.Text <> "" Then
                ' The history search uses the generic frm_PesqPadrao with the history form's name,
                ' and the suffix _Historicos is what the button handler also sets.
                frm_Nome = Name & "_Historicos"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
                If IsNumeric(txt_Historico.Text) = False Then
                    txt_Historico.Text = ""
                    lbl_Historico.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        frm_Nome = Name & "_Historicos"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' Cost breakdown opens only when lbl_Cod holds a number; frm_Chamou records this form as
        ' the caller before Centra_Detalhamento runs.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Name
            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub

    Private Sub mnu_Consulta_Lancamentos_Contabeis_Click(sender As Object, e As EventArgs) Handles mnu_Consulta_Lancamentos_Contabeis.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Name
            Call Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each key is passed to Numeros as its character code and the returned code is turned back
        ' into the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Text equal to txt_DescCampo skips the search entirely, yet the status is still set
            ' to Pronto at the end.
            If txt_Codigo.Text = txt_DescCampo Then
            Else
                Dim Str_X As String = ""

                If IsNumeric(txt_Codigo.Text) Then
                    Dim Rst As New ADODB.Recordset

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    Application.DoEvents()

                    Dim Sql As String
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The period is read from the main status bar: the first ten characters
                        ' and the text from the fourteenth character on must both parse as dates,
                        ' otherwise no date filter is added and the search covers all periods.
                        If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                            ' Both dates are rewritten as yyyy-MM-dd before they go into the SQL,
                            ' so the text the server parses does not depend on the client's date
                            ' format.
                            Str_X = " AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                        End If

                        ' The user record is loaded to decide two filters: whether other users'
                        ' transfers are visible and whether the branch filter applies.
                        Dim usuario As Mivorio.Empresarial.Entities.Usuarios.Usuario = (New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)).ObterUsuario(Integer.Parse(Codigo_Usuario))

                        If Not usuario.VisualizarLancamentosFinanceirosOutrosUsuarios Then
                            ' Users without permission to see other users' entries only find
                            ' transfers they recorded themselves.
                            Str_X &= $" AND (CD_USUARIO = {usuario.Codigo})"
                        End If

                        ' Administrators search every branch of the company; everyone else is
                        ' limited to Codigo_Filial, and the period and user filters in Str_X are
                        ' appended last.
                        Sql = $"SELECT CD_TRANSFERENCIA FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_TRANSFERENCIA = {txt_Codigo.Text}) AND (CD_EMPRESA = {Codigo_Empresa}) {If(usuario.Administrador, "", $"AND (CD_FILIAL = {Codigo_Filial})")} {Str_X}"

                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Sql)
                        Sql = ""
                        If .RecordCount > 0 Then
                            ' The found code is stored in Codigo_Pesquisado before Localizar runs.
                            Codigo_Pesquisado = .Fields("CD_TRANSFERENCIA").Value
                            Call Localizar()
                        Else
                            ' The message tells the user the code field only searches existing
                            ' records, so a missing code is not treated as a new record number.
                            MsgBox("Nenhum Registro Localizado!" + vbCrLf + "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            If txt_Codigo.Enabled Then txt_Codigo.Focus()
                            txt_Codigo.Text = ""
                            ' After a miss the field is cleared and Novo(0) runs, leaving the form
                            ' ready for a new entry.
                            Call Novo(0)
                        End If
                        .Close()
                        Rst = Nothing
                    End With
                End If
            End If
            ' Pronto is set whether or not a record was found, but not when an exception was
            ' caught.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Mivorio_Click(sender As Object, e As EventArgs) Handles btn_Mivorio.Click
        ' Sending entries to the web service requires X_WebService to be on and a loaded transfer
        ' code in lbl_Cod.
        If X_WebService Then
            If IsNumeric(lbl_Cod.Text) Then
                Dim Mivorio_Tributario As New Mivorio_Tributario
                Dim Conexao As New jalneMex.Conexao

                ' The Conexao properties are filled from this application's global connections,
                ' database and log settings before the export settings are loaded.
                Conexao.CnBanco_Principal = CnBanco 'DEFINE A VARIÁVEL CNBANCO_PRINCIPAL PARA CONSULTAS NO BD
                Conexao.CnBanco_Log_Principal = CnBanco_Log
                Conexao.X_Database_Log_Principal = X_Database_Log
                Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)
                ' The transfer code from lbl_Cod is converted with CInt and passed with two True
                ' flags to build that transfer's daily accounting entries.
                Mivorio_Tributario.LctoCtb_Lancamentos_Diarios_Transferencias(CInt(lbl_Cod.Text), True, True)
            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-log search is gated on txt_Codigo holding a number, unlike the other buttons,
        ' which test lbl_Cod.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Operacao_Click(sender As Object, e As EventArgs) Handles btn_Operacao.Click
        Try
            ' This list must match the labels set in txt_Operacao_Validating; codes 0 to 9 are the
            ' only ones accepted there.
            MsgBox("0 - DADOS ANTERIORES - TRANSFERÊNCIAS" & vbCrLf & vbCrLf &
                       "1 - TRANSFERÊNCIA ENTRE CONTAS CORRENTES" & vbCrLf & vbCrLf &
                       "2 - ADIANTAMENTO A FORNECEDORES" & vbCrLf & vbCrLf &
                       "3 - ADIANTAMENTO DE CLIENTES" & vbCrLf & vbCrLf &
                       "4 - ADIANTAMENTO A FUNCIONÁRIOS" & vbCrLf & vbCrLf &
                       "5 - DEVOLUÇÃO DE ADIANTAMENTO CLIENTE" & vbCrLf & vbCrLf &
                       "6 - DEVOLUÇÃO DE ADIANTAMENTO FORNECEDOR" & vbCrLf & vbCrLf &
                       "7 - TRANSFERÊNCIA DE CRÉDITO" & vbCrLf & vbCrLf &
                       "8 - DEVOLUÇÃO DE ADIANTAMENTO A FUNCIONÁRIO" & vbCrLf & vbCrLf &
                       "9 - PAGAMENTOS ANTECIPADOS",
                       MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao.GotFocus
        Call ComFocus(Me, txt_Operacao, "Informe o Código da Operação que deseja realizar.", 0)
    End Sub

    Private Sub txt_Operacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao.LostFocus
        Call SemFocus(Me, txt_Operacao, 1)
    End Sub

    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Operacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operacao.KeyDown
        Try
            ' Pressing the search key in the operation field shows the list of operation codes
            ' instead of opening a search form.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Operacao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operacao.Validating
        If txt_Operacao.Text <> txt_DescCampo Then
            If IsNumeric(txt_Operacao.Text) Then
                ' Codes above 9 get an error icon, but validation is not cancelled, no case below
                ' matches, and lbl_Operacao keeps whatever text it had.
                If CDbl(txt_Operacao.Text) > 9 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Nenhuma Operação com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The text is compared with integer cases, so it is converted to a number first; a
                ' non-numeric value never gets here because of the IsNumeric test above.
                Select Case txt_Operacao.Text
                    Case 0
                        lbl_Operacao.Text = "DADOS ANTERIORES - TRANSFERÊNCIAS"
                    Case 1
                        lbl_Operacao.Text = "TRANSFERÊNCIA ENTRE CONTAS CORRENTES"
                    Case 2
                        lbl_Operacao.Text = "ADIANTAMENTO A FORNECEDORES"
                    Case 3
                        lbl_Operacao.Text = "ADIANTAMENTO DE CLIENTES"
                        ' For a customer advance with an entity already filled, VerificarOperacao
                        ' runs right away instead of waiting for the entity field.
                        If txt_Entidade.Text <> String.Empty Then
                            VerificarOperacao()
                        End If
                    Case 4
                        lbl_Operacao.Text = "ADIANTAMENTO A FUNCIONÁRIOS"
                    Case 5
                        lbl_Operacao.Text = "DEVOLUÇÃO DE ADIANTAMENTO CLIENTE"
                    Case 6
                        lbl_Operacao.Text = "DEVOLUÇÃO DE ADIANTAMENTO FORNECEDOR"
                    Case 7
                        lbl_Operacao.Text = "TRANSFERÊNCIA DE CRÉDITO"
                    Case 8
                        lbl_Operacao.Text = "DEVOLUÇÃO DE ADIANTAMENTO A FUNCIONÁRIO"
                    Case 9
                        lbl_Operacao.Text = "PAGAMENTOS ANTECIPADOS"
                End Select
                ' The entity panel is updated after every numeric code, including codes that
                ' matched no case.
                Call Habilita_Entidade()
            End If
        End If
    End Sub

    Private Sub Habilita_Entidade()
        ' Operation 7 has no entity, so the panel is hidden and a TAB is sent to move focus past
        ' it; every other code shows the panel again.
        If txt_Operacao.Text = CStr(7) Then
            pnl_Entidade.Visible = False
            SendKeys.Send("{TAB}")
        Else
            pnl_Entidade.Visible = True
        End If
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        ' All copying work is done by Copiar_Registro; the button only forwards the click.
        Copiar_Registro()
    End Sub

    Private Sub btn_TabelaContabil_Click(sender As Object, e As EventArgs) Handles btn_TabelaContabil.Click
        Try
            ' The suffix _Tabela_Contabil in frm_Nome tells the accounting-table search which
            ' field of this form it was opened for.
            frm_Nome = Name & "_Tabela_Contabil"
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Conta_Corrente_Transferencias", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
