' Looks up the accounting codes typed into this form's text boxes and shows each code's
' description in the label paired with it. The codes cover chart-of-accounts entries, accounting
' histories, a managerial purchase account and a purchase cost center. Every code box runs the
' same cycle: Enter stores the box's text in Variaveis.txt_DescCampo, Validating skips the work
' when the text is unchanged, and otherwise queries the database for a numeric code. A missing
' code cancels validation, and non-numeric text in an account or history box opens a search form.
' Search forms learn which field called them through Variaveis.frm_Nome, which is built from
' Me.Name plus a per-field suffix. A menu item also opens frm_ChavesPix preloaded with this
' record's code and name.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Fornecedor
    Inherits Form

    ''' <summary>
    ''' Shared by the Juros, Multa, Desconto and Variacao Validating handlers; textBox holds the
    ''' code, label receives DS_CONTA, and tipo only chooses the search suffix passed to
    ''' PesquisaContabil.
    ''' </summary>
    Private Sub ContaContabilValidating(textBox As TextBox, label As Label, tipo As String, e As CancelEventArgs)
        Try
            ' Variaveis.txt_DescCampo holds the text captured by txt_Enter, so tabbing through a
            ' box whose code is still, say, 1050 runs no query and keeps the current label.
            If textBox.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Three cases: numeric text is looked up, other non-empty text opens the search, and
            ' empty text just clears the label.
            If IsNumeric(textBox.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."

                ' Lets the status-bar message paint before the database call blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset,
                    Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the
                    ' not-found test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Filtered by the current company and X_TIPO = 0; the code is concatenated
                    ' unquoted, which is why only text that passes IsNumeric reaches this point.
                    Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                                "WHERE CD_CONTA = " & textBox.Text &
                                " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                                " AND X_TIPO = 0"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' Zero rows means the code does not exist for this company under these
                    ' filters.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling Validating keeps focus in the box until the user enters an
                        ' existing code or clears it.
                        e.Cancel = True
                    Else
                        ' Only the first row's description is read; with a client cursor the
                        ' recordset is positioned there after opening.
                        label.Text = .Fields("DS_CONTA").Value

                        ' The success path passes an empty message for this box, the same call the
                        ' empty-text branches make.
                        Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and the reference dropped on both the found and
                    ' not-found paths.
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric, non-empty text is treated as a search request rather than an error,
                ' so the search form opens from inside validation.
                If textBox.Text <> "" Then
                    '*****************************************
                    '***** CHAMADA DE PESQUISAR CONTA ********
                    PesquisaContabil(tipo)
                    '*****************************************
                    If Not IsNumeric(textBox.Text) Then
                        ' If the text is still not numeric when the search call returns, the box
                        ' and label are both emptied so the stray text cannot stay behind.
                        textBox.Text = ""
                        label.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty box is accepted without cancelling, leaving the account unset and
                    ' its label blank.
                    label.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Any exception is reported with this method's name; e.Cancel stays as it was, so the
            ' box loses focus normally.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each Validating handler only pairs its text box with its label and the tipo suffix used by
    ''' the search form.
    ''' </summary>
    Private Sub txtContaContabilJuros_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilJuros.Validating
        ContaContabilValidating(txtContaContabilJuros, lblContaContabilJuros, "Juros", e)
    End Sub

    Private Sub txtContaContabilMulta_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilMulta.Validating
        ContaContabilValidating(txtContaContabilMulta, lblContaContabilMulta, "Multa", e)
    End Sub

    Private Sub txtContaContabilDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilDesconto.Validating
        ContaContabilValidating(txtContaContabilDesconto, lblContaContabilDesconto, "Desconto", e)
    End Sub

    Private Sub txtContaContabilVariacao_Validating(sender As Object, e As CancelEventArgs) Handles txtContaContabilVariacao.Validating
        ContaContabilValidating(txtContaContabilVariacao, lblContaContabilVariacao, "Variacao", e)
    End Sub

    '*****************************************************
    '***** Rotina de Pesquisa ****************************
    '*****************************************************
    Private Sub btn_ContaCtb_Click(sender As Object, e As EventArgs) Handles btn_ContaCtb_Depesas.Click
        '*****************************************
        '***** CHAMADA DE PESQUISAR CONTA ********
        PesquisaContabil("Despesas")
        '*****************************************
    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search with the Variacao suffix, the same call
    ''' ContaContabilValidating makes for that field.
    ''' </summary>
    Private Sub btnContaContabilVariacao_Click(sender As Object, e As EventArgs) Handles btnContaContabilVariacao.Click
        '*****************************************
        '***** CHAMADA DE PESQUISAR CONTA ********
        PesquisaContabil("Variacao")
        '*****************************************
    End Sub

    ''' <summary>
    ''' Passes the field's help text to ComFocus when the box gains focus; LostFocus below calls
    ''' SemFocus for the same box.
    ''' </summary>
    Private Sub txtContaContabilJuros_GotFocus(sender As Object, e As EventArgs) Handles txtContaContabilJuros.GotFocus
        Call ComFocus(Me, txtContaContabilJuros, "Código da Conta Contábil para Fornecedor de Juros.", 0)
    End Sub

    Private Sub txtContaContabilJuros_LostFocus(sender As Object, e As EventArgs) Handles txtContaContabilJuros.LostFocus
        Call SemFocus(Me, txtContaContabilJuros, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq acts like clicking the box's search
    ''' button; the KeyEventArgs is passed where the click handler expects EventArgs.
    ''' </summary>
    Private Sub txtContaContabilJuros_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaContabilJuros.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContaContabilJuros_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The button and the search key both reach PesquisaContabil with the Juros suffix.
    ''' </summary>
    Private Sub btnContaContabilJuros_Click(sender As Object, e As EventArgs) Handles btnContaContabilJuros.Click
        '*****************************************
        '***** CHAMADA DE PESQUISAR CONTA ********
        PesquisaContabil("Juros")
        '*****************************************
    End Sub

    Private Sub txtContaContabilMulta_GotFocus(sender As Object, e As EventArgs) Handles txtContaContabilMulta.GotFocus
        Call ComFocus(Me, txtContaContabilMulta, "Código da Conta Contábil para Fornecedor de Multa.", 0)
    End Sub

    Private Sub txtContaContabilMulta_LostFocus(sender As Object, e As EventArgs) Handles txtContaContabilMulta.LostFocus
        Call SemFocus(Me, txtContaContabilMulta, 1)
    End Sub

    ''' <summary>
    ''' Same search-key shortcut as the Juros box, routed to the Multa button handler.
    ''' </summary>
    Private Sub txtContaContabilMulta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaContabilMulta.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContaContabilMulta_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnContaContabilMulta_Click(sender As Object, e As EventArgs) Handles btnContaContabilMulta.Click
        '*****************************************
        '***** CHAMADA DE PESQUISAR CONTA ********
        PesquisaContabil("Multa")
        '*****************************************
    End Sub

    Private Sub txtContaContabilDesconto_GotFocus(sender As Object, e As EventArgs) Handles txtContaContabilDesconto.GotFocus
        Call ComFocus(Me, txtContaContabilDesconto, "Código da Conta Contábil para Fornecedor de Desconto.", 0)
    End Sub

    Private Sub txtContaContabilDesconto_LostFocus(sender As Object, e As EventArgs) Handles txtContaContabilDesconto.LostFocus
        Call SemFocus(Me, txtContaContabilDesconto, 1)
    End Sub

    ''' <summary>
    ''' Same search-key shortcut, routed to the Desconto button handler.
    ''' </summary>
    Private Sub txtContaContabilDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaContabilDesconto.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContaContabilDesconto_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnContaContabilDesconto_Click(sender As Object, e As EventArgs) Handles btnContaContabilDesconto.Click
        '*****************************************
        '***** CHAMADA DE PESQUISAR CONTA ********
        PesquisaContabil("Desconto")
        '*****************************************
    End Sub

    ''' <summary>
    ''' Records each listed box's text on entry; the Validating handlers compare against this value
    ''' to skip lookups when nothing was edited.
    ''' </summary>
    Private Sub txt_Enter(sender As Object, e As EventArgs) Handles txtContabilHistoricoDesconto.Enter, txtContaContabilDesconto.Enter, txtContabilHistoricoMulta.Enter, txtContaContabilMulta.Enter, txtContabilHistoricoJuros.Enter, txtContaContabilJuros.Enter, txtContabilCentroCustoCompra.Enter, txtContaGerencialCompras.Enter
        ' ActiveControl is read instead of sender, and the Nothing check avoids a
        ' NullReferenceException when no control is active.
        If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text
    End Sub

    '----> Histórico Contábil...
    Private Sub txtContabilHistoricoJuros_GotFocus(sender As Object, e As EventArgs) Handles txtContabilHistoricoJuros.GotFocus
        Call ComFocus(Me, txtContabilHistoricoJuros, "Código da Conta Contábil Histórico para Fornecedor de Juros.", 0)
    End Sub

    Private Sub txtContabilHistoricoJuros_LostFocus(sender As Object, e As EventArgs) Handles txtContabilHistoricoJuros.LostFocus
        Call SemFocus(Me, txtContabilHistoricoJuros, 1)
    End Sub

    ''' <summary>
    ''' Search-key shortcut for the history boxes, routed to the history button handler rather than
    ''' to the chart-of-accounts search.
    ''' </summary>
    Private Sub txtContabilHistoricoJuros_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContabilHistoricoJuros.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContabilHistoricoJuros_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History boxes use ContaHistoricoValidating, which queries the history table instead of the
    ''' chart of accounts.
    ''' </summary>
    Private Sub txtContabilHistoricoJuros_Validating(sender As Object, e As CancelEventArgs) Handles txtContabilHistoricoJuros.Validating
        ContaHistoricoValidating(txtContabilHistoricoJuros, lblContabilHistoricoJuros, "Juros", e)
    End Sub

    ''' <summary>
    ''' History searches go through PesquisaContabilHistorico, which also sets Variaveis.frm_Chamou.
    ''' </summary>
    Private Sub btnContabilHistoricoJuros_Click(sender As Object, e As EventArgs) Handles btnContabilHistoricoJuros.Click
        PesquisaContabilHistorico("Juros")
    End Sub

    Private Sub txtContabilHistoricoMulta_GotFocus(sender As Object, e As EventArgs) Handles txtContabilHistoricoMulta.GotFocus
        Call ComFocus(Me, txtContabilHistoricoMulta, "Código do Histórico Contábil para Fornecedor de Multa.", 0)
    End Sub

    Private Sub txtContabilHistoricoMulta_LostFocus(sender As Object, e As EventArgs) Handles txtContabilHistoricoMulta.LostFocus
        Call SemFocus(Me, txtContabilHistoricoMulta, 1)
    End Sub

    Private Sub txtContabilHistoricoMulta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContabilHistoricoMulta.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContabilHistoricoMulta_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContabilHistoricoMulta_Validating(sender As Object, e As CancelEventArgs) Handles txtContabilHistoricoMulta.Validating
        ContaHistoricoValidating(txtContabilHistoricoMulta, lblContabilHistoricoMulta, "Multa", e)
    End Sub

    Private Sub btnContabilHistoricoMulta_Click(sender As Object, e As EventArgs) Handles btnContabilHistoricoMulta.Click
        PesquisaContabilHistorico("Multa")
    End Sub


    Private Sub txtContabilHistoricoDesconto_GotFocus(sender As Object, e As EventArgs) Handles txtContabilHistoricoDesconto.GotFocus
        Call ComFocus(Me, txtContabilHistoricoDesconto, "Código do Histórico Contábil para Fornecedor de Desconto.", 0)
    End Sub

    Private Sub txtContabilHistoricoDesconto_LostFocus(sender As Object, e As EventArgs) Handles txtContabilHistoricoDesconto.LostFocus
        Call SemFocus(Me, txtContabilHistoricoDesconto, 1)
    End Sub

    Private Sub txtContabilHistoricoDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContabilHistoricoDesconto.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContabilHistoricoDesconto_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContabilHistoricoDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txtContabilHistoricoDesconto.Validating
        ContaHistoricoValidating(txtContabilHistoricoDesconto, lblContabilHistoricoDesconto, "Desconto", e)
    End Sub

    Private Sub btnContabilHistoricoDesconto_Click(sender As Object, e As EventArgs) Handles btnContabilHistoricoDesconto.Click
        PesquisaContabilHistorico("Desconto")
    End Sub

    ''' <summary>
    ''' This handler is wired to txtHistoricoVariacao and btnHistoricoVariacao, whose names differ
    ''' from the other history controls.
    ''' </summary>
    Private Sub txtContabilHistoricoVariacao_Validating(sender As Object, e As CancelEventArgs) Handles txtHistoricoVariacao.Validating
        ContaHistoricoValidating(txtHistoricoVariacao, lblHistoricoVariacao, "Variacao", e)
    End Sub

    Private Sub btnContabilHistoricoVariacao_Click(sender As Object, e As EventArgs) Handles btnHistoricoVariacao.Click
        PesquisaContabilHistorico("Variacao")
    End Sub

    ''' <summary>
    ''' Same three-case flow as ContaContabilValidating, but it looks up DS_HISTORICO and opens the
    ''' history search for non-numeric text.
    ''' </summary>
    Private Sub ContaHistoricoValidating(textBox As TextBox, label As Label, tipo As String, e As CancelEventArgs)
        Try
            ' Skips the lookup when the text matches what txt_Enter captured on entry.
            If textBox.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(textBox.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."

                ' Repaints the status bar before the blocking query.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset,
                    Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client-side cursor so that RecordCount below reflects the actual number of
                    ' rows.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' History codes are filtered by X_ATIVO = 1 only, with no company condition,
                    ' unlike the account lookup.
                    Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO " &
                                "WHERE CD_HISTORICO = " & textBox.Text &
                                " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Keeps focus in the box while the code does not match an active history.
                        e.Cancel = True
                    Else
                        ' The first row's DS_HISTORICO becomes the label text.
                        label.Text = .Fields("DS_HISTORICO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                If textBox.Text <> "" Then
                    '*****************************************
                    '***** CHAMADA DE PESQUISAR CONTA ********
                    PesquisaContabilHistorico(tipo)
                    '*****************************************
                    If Not IsNumeric(textBox.Text) Then
                        ' Text still non-numeric after the search returns is discarded along with
                        ' the label.
                        textBox.Text = ""
                        label.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' Empty text is allowed: the label clears and validation passes.
                    label.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, textBox, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets both the calling-form name and a field-specific key. For example, with Me.Name
    ''' "frm_Fornecedor" and tipo "Multa", frm_Nome becomes "frm_Fornecedor_Historicos_Multa".
    ''' </summary>
    Private Sub PesquisaContabilHistorico(tipo As String)
        Try
            Variaveis.frm_Chamou = Me.Name

            '***** Formulario de Chamada *****
            Variaveis.frm_Nome = Me.Name + "_Historicos_" + tipo

            ' The shared frm_PesqPadrao form serves the history search; the suffix in frm_Nome is
            ' the only thing that tells history fields apart.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_ChavesPix for the record currently loaded in this form.
    ''' </summary>
    Private Sub ChavesPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChavesPToolStripMenuItem.Click
        Try
            ' Does nothing until lbl_Cod holds a numeric code.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Making the new form an MDI child of this form's parent lets it open inside the same
            ' main window.
            Dim frm As New frm_ChavesPix With {
                .MdiParent = Me.MdiParent
            }

            ' The fields are filled only after Show, so anything the new form does on load sees
            ' its controls still empty.
            frm.Show()

            frm.txt_CdEntidade.Text = txt_Codigo.Text
            frm.lbl_Entidade.Text = txt_Entidade.Text

            ' CInt throws on non-numeric txt_Codigo text; the Catch below then reports it through
            ' Trata_Erros after the form is already shown.
            frm.cdEntidade = CInt(txt_Codigo.Text)
            frm.dsEntidade = txt_Entidade.Text
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the managerial purchase account through RepositorioBase instead of an ADO
    ''' recordset; non-numeric text opens no search here.
    ''' </summary>
    Private Sub txtContaGerencialCompras_Validating(sender As Object, e As CancelEventArgs) Handles txtContaGerencialCompras.Validating
        Try
            ' Unchanged text since Enter means no query.
            If txtContaGerencialCompras.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txtContaGerencialCompras.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Compras."

                Application.DoEvents()

                ' BuscarPorQuery(Of String) returns a single description for this company and
                ' code; a null or empty result is treated as not found.
                Dim dsPlanoConta As String = New RepositorioBase().BuscarPorQuery(Of String)("SELECT DS_CONTA_GERENCIAL FROM " &
                                                                                             "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE " &
                                                                                             "CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                                                                                             " AND CD_CONTA_GERENCIAL = " & txtContaGerencialCompras.Text)
                ' IsNullOrEmpty covers both a missing row and a row whose description is blank.
                If String.IsNullOrEmpty(dsPlanoConta) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencialCompras, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Keeps focus in the box while the code is unknown.
                    e.Cancel = True
                Else
                    lblContabilContaGerencialCompras.Text = dsPlanoConta

                    Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencialCompras, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Empty or non-numeric text clears the label and passes validation, leaving the
                ' typed text in the box.
                lblContabilContaGerencialCompras.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencialCompras, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key opens the managerial-account search through the button handler.
    ''' </summary>
    Private Sub txtContaGerencialCompras_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaGerencialCompras.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContaGerencialCompras_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome gets Me.Name with no suffix, because this search form serves only this one field on
    ''' the form.
    ''' </summary>
    Private Sub btnContaGerencialCompras_Click(sender As Object, e As EventArgs) Handles btnContaGerencialCompras.Click
        Try
            '***** Formulario de Chamada *****
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the managerial-account lookup, against TBL_CUSTOS_CENTRO_CUSTOS for the current
    ''' company.
    ''' </summary>
    Private Sub txtContabilCentroCustoCompra_Validating(sender As Object, e As CancelEventArgs) Handles txtContabilCentroCustoCompra.Validating
        Try
            ' The text captured on Enter lets an unchanged cost-center code skip the query.
            If txtContabilCentroCustoCompra.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txtContabilCentroCustoCompra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."

                Application.DoEvents()

                Dim dsCentroCusto As String = New RepositorioBase().BuscarPorQuery(Of String)("SELECT DS_CENTRO_CUSTO FROM  " &
                                                                                             "TBL_CUSTOS_CENTRO_CUSTOS WHERE " &
                                                                                             "CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                                                                                             " AND CD_CENTRO_CUSTO = " & txtContabilCentroCustoCompra.Text)
                ' A null or empty description means no cost center with this code exists for the
                ' company.
                If String.IsNullOrEmpty(dsCentroCusto) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContabilCentroCustoCompra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps the user in the box until the code is valid or removed.
                    e.Cancel = True
                Else
                    lblContabilCentroCustoCompra.Text = dsCentroCusto

                    Provider_Erro(frm_Principal.ErrorProvider, txtContabilCentroCustoCompra, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric or empty text clears the description and does not block leaving the
                ' box.
                lblContabilCentroCustoCompra.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txtContabilCentroCustoCompra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key routes to the cost-center button handler.
    ''' </summary>
    Private Sub txtContabilCentroCustoCompra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContabilCentroCustoCompra.KeyDown
        Try
            '**************************************************
            '***** Verifica se o Campo é de Pesquisa **********
            '**************************************************
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnContabilCentroCustoCompra_Click(sender, e)
            End If
            '**************************************************
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqCentro_Custos with frm_Nome set to the bare form name.
    ''' </summary>
    Private Sub btnContabilCentroCustoCompra_Click(sender As Object, e As EventArgs) Handles btnContabilCentroCustoCompra.Click
        Try
            '***** Formulario de Chamada *****
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the search key from the form name and tipo. For example, with Me.Name
    ''' "frm_Fornecedor" and tipo "Juros", frm_Nome becomes "frm_Fornecedor_Juros". Unlike the
    ''' history search, it leaves Variaveis.frm_Chamou unchanged.
    ''' </summary>
    Private Sub PesquisaContabil(tipo As String)
        Try
            '***** Formulario de Chamada *****
            Variaveis.frm_Nome = Me.Name + "_" + tipo

            ' All account types share frm_PesqContabil_Plano_Contas; only the frm_Nome suffix set
            ' above tells the fields apart.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
