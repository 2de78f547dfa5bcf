' Builds a per-user snapshot of revenue-to-realize rows in a temporary table, and runs lookup and
' validation for the collaborator and managerial-account fields. Receita_Realizar reads the filter
' text boxes and builds two SQL criteria, using Filtro_Codigos to expand semicolon lists. It
' clears the user's previous rows in TMP_RECEITA_REALIZAR, then inserts the rows selected from
' SEL_RECEITA_REALIZAR. Each lookup field has a search button, a shortcut key, keystroke filtering
' and a Validating handler that reports results through the main form's ErrorProvider. The shared
' variables frm_Nome and Codigo_Pesquisado carry context to and from the search forms.
Imports System.Text
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Design.Helpers
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All criteria are built before the DELETE, so a bad date or code throws first and leaves the
    ''' user's earlier rows in place.
    ''' </summary>
    Private Sub Receita_Realizar()

        Try

            Dim Criterio As String = String.Empty
            Dim Criterio_CustosDesdobrados As String = String.Empty

            ' The always-true seed lets every later filter be appended with a leading " AND ".
            Criterio = "(CD_ID > 0)"
            ' Both DT_INICIO and DT_FIM must fall inside the range, so a record that only overlaps
            ' the period is excluded. Dates are reformatted as yyyy-MM-dd so the SQL text does not
            ' depend on the culture that CDate used to parse the boxes.
            Criterio += " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            Criterio += " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"

            ' The distributed-cost criterion is narrowed only by date, company and cost center.
            ' The branch and code filters below are added to Criterio alone.
            Criterio_CustosDesdobrados = "(DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"


            If Trim(txt_Empresa.Text) <> "" Then
                ' Input "1;3" becomes "(CD_EMPRESA = 1 OR CD_EMPRESA = 3)". The parentheses keep
                ' the OR chain inside the surrounding AND conditions.
                Criterio += " AND (CD_EMPRESA = " & Filtro_Codigos(txt_Empresa.Text, "CD_EMPRESA") & ")"
                Criterio_CustosDesdobrados += " AND (CD_EMPRESA = " & Filtro_Codigos(txt_Empresa.Text, "CD_EMPRESA") & ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then Criterio += " AND (CD_FILIAL = " & Filtro_Codigos(txt_Filial.Text, "CD_FILIAL") & ")"

            If Trim(txt_Centro_Custo.Text) <> "" Then
                ' Long.Parse throws on non-numeric text, which jumps to the catch, so only
                ' integers reach the SQL.
                Criterio += " AND (CD_CENTRO_CUSTO = " & Long.Parse(txt_Centro_Custo.Text) & ")"
                Criterio_CustosDesdobrados += " AND (CD_CENTRO_CUSTO = " & Long.Parse(txt_Centro_Custo.Text) & ")"
            End If

            If Trim(txt_Codigo.Text) <> "" Then Criterio += " AND CD_ID = " & Long.Parse(txt_Codigo.Text)

            ' The delete is limited to the current user, so other users' snapshots survive. It
            ' must run before the insert, or a repeated run would duplicate rows.
            ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TMP_RECEITA_REALIZAR WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Sum_Campo_Tabela is evaluated once on the client, so every inserted row gets the
            ' same VL_CUSTO_DESDOBRADO total. CStr follows the current culture, so a comma decimal
            ' is swapped for a period: 1234,5 becomes 1234.5.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_RECEITA_REALIZAR " & "(CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, " & "    CD_USUARIO, " & "        DT_INICIO, DT_FIM, VL_RECEITA_REALIZAR, DS_CENTRO_CUSTO, VL_CUSTO_DESDOBRADO) " & "SELECT                             CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, " & Codigo_Usuario & ", DT_INICIO, DT_FIM, VL_RECEITA_REALIZAR, DS_CENTRO_CUSTO, " & Replace(CStr(CDbl(Funcoes.Sum_Campo_Tabela("VL_CUSTO", "TBL_CUSTOS_DESDOBRADOS", Criterio_CustosDesdobrados))), ",", ".") & " FROM dbo.SEL_RECEITA_REALIZAR WHERE " & Criterio)

        Catch ex As Exception

            ' The error is reported with the method name and not rethrown, so nothing is inserted
            ' after a failure.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the first code bare, with each further code prefixed by " OR Campo = ". The caller
    ''' supplies the opening "Campo = ". For example, "5;7;9" gives "5 OR CD_FILIAL = 7 OR CD_FILIAL
    ''' = 9". An empty piece, such as from a trailing ";", makes Long.Parse throw.
    ''' </summary>
    Private Function Filtro_Codigos(ByVal Codigos As String, ByVal Campo As String) As String

        Dim Partes As New List(Of String)

        For Each Codigo As String In Split(Codigos, ";")
            Partes.Add(Long.Parse(Codigo).ToString())
        Next

        Return Join(Partes.ToArray(), " OR " & Campo & " = ")

    End Function

#Region "Funcionário"

    Private Sub lkbColaborador_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbColaborador.LinkClicked

        Try

            ' These shared names tell the registration form that it was opened from this form.
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name

            If IsNumeric(txt_Colaborador.Text) Then Codigo_Pesquisado = txt_Colaborador.Text

            ' The current error text is saved before the modal opens. If the field still shows the
            ' txt_DescCampo placeholder afterwards, the error is restored.
            txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Colaborador))

            CentraMDIFilho_Modal(frm_Funcionario)

            If txt_Colaborador.Text = txt_DescCampo Then Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, txt_Provider, ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Colaborador_GotFocus(sender As Object, e As EventArgs) Handles txt_Colaborador.GotFocus
        ComFocus(Me, txt_Colaborador, "Código do Colaborador.", 1)
    End Sub

    Private Sub txt_Colaborador_LostFocus(sender As Object, e As EventArgs) Handles txt_Colaborador.LostFocus
        SemFocus(Me, txt_Colaborador, 1)
    End Sub

    Private Sub txt_Colaborador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Colaborador.KeyDown
        Try

            ' The configured search key opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btnColaborador_Click(sender, e)

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnColaborador_Click(sender As Object, e As EventArgs) Handles btnColaborador.Click
        Try

            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Funcionários"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Receita_Realizar", False, False)

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Colaborador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Colaborador.KeyPress
        ' Each typed character code passes through Numeros, and the returned code replaces the
        ' keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Colaborador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Colaborador.Validating

        Try

            ' Placeholder text is not validated.
            If Not txt_Colaborador.Text.Equals(txt_DescCampo) Then
                ' Cancelling keeps focus in the field when the lookup rejects the code.
                e.Cancel = Not validarFuncionario()
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when an employee matches (X_FUNCIONARIO = 1) or when the text is non-numeric.
    ''' Returns False when no match is found and the box is enabled.
    ''' </summary>
    Private Function validarFuncionario()

        Try

            If IsNumeric(txt_Colaborador.Text) Then

                Dim Qr_Pessoa As New ADODB.Recordset
                Dim sql As New StringBuilder

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                ' DoEvents lets the status text repaint before the query blocks the UI.
                System.Windows.Forms.Application.DoEvents()

                With Qr_Pessoa

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count instead of
                    ' -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sql.Append("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES ")
                    sql.Append($"WHERE (CD_ENTIDADE = {txt_Colaborador.Text}) AND (X_FUNCIONARIO = 1) ")

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Qr_Pessoa, sql.ToString)

                    sql.Clear()

                    If .RecordCount > 0 Then

                        ' The text is rewritten with the stored code, so "007" displays as 7.
                        txt_Colaborador.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Colaborador.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", ErrorIconAlignment.MiddleLeft)

                        .Close()
                        frm_Principal.st_Status.Text = "Pronto."
                        Return True

                    Else

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "Nenhum Colaborador Localizado!", ErrorIconAlignment.MiddleLeft)
                        ' The field is cleared and refocused only when it is enabled.
                        If txt_Colaborador.Enabled = True Then
                            txt_Colaborador.Text = ""
                            lbl_Colaborador.Text = String.Empty
                            txt_Colaborador.Focus()
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Return False
                        End If

                    End If

                    .Close()
                    Qr_Pessoa = Nothing

                End With

            Else

                ' Non-numeric input is cleared and accepted as an empty selection.
                txt_Colaborador.Text = String.Empty
                lbl_Colaborador.Text = String.Empty

                Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", ErrorIconAlignment.MiddleLeft)

                Return True

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try

    End Function
#End Region

#Region "Conta Gerencial"
    Private Sub btnContaGerencial_Click(sender As Object, e As EventArgs) Handles btnContaGerencial.Click
        Try
            frm_Nome = Me.Name
            ' Resetting to 0 means any value above 0 after the dialog closes is a fresh selection.
            Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa
            parametros.tituloFormulario = "Pesquisa de conta Gerencial"
            parametros.AdicionarColunaGrid("Código Conta Gerencial", "CD_CONTA_GERENCIAL", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_CONTA_GERENCIAL", False, 800, True, True, DataGridViewContentAlignment.NotSet)

            parametros.tabelaPesquisa = "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL"
            ' The search lists only accounts of the current company, Codigo_Empresa.
            parametros.sqlPesquisa = $"SELECT CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL FROM TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_EMPRESA = {Codigo_Empresa}"

            Dim tela As New frmPesquisaPadraoPraticagem(parametros, 0)
            ' ShowDialog blocks until the search closes, so the check below sees its result.
            tela.ShowDialog()

            If Codigo_Pesquisado > 0 Then

                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", lblContaGerencial, txtContaGerencial, "DS_CONTA_GERENCIAL", "CD_CONTA_GERENCIAL", "", True, False)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    Private Sub txtContaGerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaGerencial.Validating

        ' An empty box clears the description and error and skips the lookup.
        If txtContaGerencial.Text = "" Then
            lblContaGerencial.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtContaGerencial.Text, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", lblContaGerencial, txtContaGerencial, "DS_CONTA_GERENCIAL", "CD_CONTA_GERENCIAL", "", True, False)

    End Sub

    Private Sub txtContaGerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        ' Uses the same keystroke filter as the collaborator field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaGerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaGerencial.KeyDown
        Try

            ' The search key opens the account search, just like the button.
            If e.KeyCode = Cd_Campo_Pesq Then btnContaGerencial_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
