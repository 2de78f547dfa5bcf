' Event handlers for the form that generates invoices from managed contracts. Code boxes for
' service, carteira, payment method and freight look up their descriptions in the database when
' they validate, the date boxes keep an emission range consistent, and the buttons open search
' forms, mark or unmark rows, or start generation. Each lookup follows one pattern: show a status
' message, pump messages so it paints, open a client-side ADODB recordset on CnBanco through
' Abrir_RecordSet, then either fill the matching label or set an error icon and cancel, and
' finally close the recordset. The search buttons set the shared Variaveis.frm_Nome before
' Centra_Pesquisa opens a search form. Every handler that has a Try block passes its exceptions to
' Trata_Erros with the method name instead of letting them escape.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed service code. A code that exists fills lbl_Servico; one that does not
    ''' shows an error icon and sets e.Cancel, so focus cannot leave the box. Text that is not
    ''' numeric, including an empty box, is accepted and the label and icon are cleared.
    ''' </summary>
    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left alone, so both the lookup and any icon
            ' change are skipped.
            If txt_Servico.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim Rst_Serv As Recordset

                Rst_Serv = New Recordset
                Dim SQL As String
                With Rst_Serv
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount below returns the real row
                    ' count rather than an unknown count.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only rows flagged X_SERVICO = 1 qualify. A NULL CD_FILIAL_MATERIAL matches
                    ' every branch; otherwise Codigo_Filial must be the value or one element of its
                    ' ';' list, so a Codigo_Filial of 1 does not match "10;21".
                    SQL = String.Format("SELECT DS_MATERIAL AS DS_SERVICO FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = {0} AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{1}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{1};%' OR CD_FILIAL_MATERIAL LIKE '%;{1};%')", txt_Servico.Text, Variaveis.Codigo_Filial)
                    ' Abrir_RecordSet opens Rst_Serv with the query, and the SQL string is cleared
                    ' on the same line once it is no longer needed.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Serv, SQL) : SQL = String.Empty

                    ' Zero rows means the code is unknown, is not flagged X_SERVICO = 1, or is
                    ' excluded for this branch by the filter above. In that case the label keeps
                    ' its previous text.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Servico.Text = .Fields("DS_SERVICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                    Rst_Serv = Nothing
                End With
            Else
                ' Non-numeric input clears the label without blocking focus, so the field can be
                ' left holding text that never matched a service.
                lbl_Servico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Errors are reported, but an exception raised before the row count is checked leaves
            ' e.Cancel unset, so focus can still move on.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome is set before the search form opens, so it already holds this form's name
            ' when that form runs. The carteira, payment and freight buttons add a suffix to the
            ' same value because all three share frm_PesqPadrao.
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends the key that Busca_Descricao_Tecla returns for Cd_Pesquisar,
            ' wrapped in braces as SendKeys requires for named keys. Clicking therefore goes
            ' through the same keyboard handling as pressing the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            Call Type_Cast(Me)
            ' Defaults are restored only when the configuration data set has a table with at least
            ' one row, and only that first row is read. Otherwise the CME and series boxes keep
            ' whatever Type_Cast left in them.
            If Ds_Configuracao_NF.Tables.Count > 0 AndAlso Ds_Configuracao_NF.Tables(0).Rows.Count > 0 Then
                txt_CME.Text = Ds_Configuracao_NF.Tables(0).Rows(0)("CD_CME_PADRAO_CONTRATO").ToString
                lbl_CME.Text = Ds_Configuracao_NF.Tables(0).Rows(0)("DS_CME_PADRAO_CONTRATO").ToString
                txt_SerieNF.Text = Ds_Configuracao_NF.Tables(0).Rows(0)("CD_SERIE_PADRAO_CONTRATO").ToString
                lbl_SerieNF.Text = Ds_Configuracao_NF.Tables(0).Rows(0)("DS_SERIE_PADRAO_CONTRATO").ToString
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()
            ' Both dates come from the server clock, each through its own call. Competence keeps
            ' only the month and year; for example, a server date in month 5 gives 05/ followed by
            ' the four-digit year.
            Me.txt_DtEmissao.Text = Funcoes.Busca_DataHora_Servidor(1)
            Me.txt_DtCompetencia.Text = Format(Funcoes.Busca_DataHora_Servidor(1), "MM/yyyy")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Uses the same key injection as btn_Pesquisar but with Cd_Sair, so closing follows
            ' the shortcut's path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Pedidos."
            Application.DoEvents()
            Application.DoEvents()

            ' Marks every row of the temporary table that belongs to the current user and leaves
            ' other users' rows untouched. The grid is then reloaded with Carrega_Grid(False, "").
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_GERAR = 1 WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Call Carrega_Grid(False, "")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Pedidos."
            Application.DoEvents()

            ' Same scope as btn_Todos: only rows with this user's CD_USUARIO are set to X_GERAR =
            ' 0 before the grid reloads.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_GERAR = 0 WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Call Carrega_Grid(False, "")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        ' The last ComFocus argument is 0 for the two date boxes and 1 for the code boxes in this
        ' file.
        Call ComFocus(Me, Me.txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        Call SemFocus(Me, Me.txt_DtInicial_Emissao, 1)
    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        ' The typed character is replaced by the code that Funcoes.Numeros returns for it. The
        ' same filter is attached to the other date and code boxes below.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A valid initial date is formatted by Format_Data and copied into the final date, so entering
    ''' one day defaults the range to that single day. Clearing the initial date clears the final
    ''' date too. A date that Format_Data rejects cancels validation before the copy, which leaves
    ''' the final date unchanged.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating
        Try
            If Trim(Me.txt_DtInicial_Emissao.Text) <> "" Then
                If Not Format_Data(Me.txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                Me.txt_DtFinal_Emissao.Text = Me.txt_DtInicial_Emissao.Text
            Else
                Me.txt_DtFinal_Emissao.Text = ""
            End If
            ' Both icons are cleared because the copy above makes any earlier range error on the
            ' final box stale.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        Call ComFocus(Me, Me.txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        Call SemFocus(Me, Me.txt_DtFinal_Emissao, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A badly formatted final date cancels validation. An end date earlier than the start only
    ''' shows an icon and does not cancel, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating
        Try
            If Trim(Me.txt_DtFinal_Emissao.Text) <> "" Then
                If Not Format_Data(Me.txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' The comparison runs only when the initial box holds a date. For example, a start
                ' on day 10 and an end on day 5 of the same month puts the message on
                ' txt_DtFinal_Emissao, while equal dates pass.
                If IsDate(Me.txt_DtInicial_Emissao.Text) AndAlso CDate(Me.txt_DtFinal_Emissao.Text) < CDate(Me.txt_DtInicial_Emissao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf Not IsDate(Me.txt_DtFinal_Emissao.Text) Then
                ' A blank final box reaches this branch because blank text is not a date. It then
                ' takes the initial date's text, which may itself be blank.
                Me.txt_DtFinal_Emissao.Text = Me.txt_DtInicial_Emissao.Text
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click
        Call GerarNotaFiscal()
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, Me.txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the carteira search exactly as the button
            ' would, with the key event passed on as the EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same accept or reject pattern as the service lookup, except that
    ''' validarFiliaisCarteiraPagamento chooses which query runs.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Rst_Carteira As New Recordset

                Rst_Carteira.ActiveConnection = CnBanco
                Rst_Carteira.CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String

                ' When the flag is set, the SQL text comes from ValidarFiliaisCarteira. Either
                ' query must return a DS_CARTEIRA column, because the label reads that field by
                ' name. The plain query accepts only rows with X_ATIVO = 1.
                If validarFiliaisCarteiraPagamento Then
                    SQL = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                Else
                    SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Carteira, SQL) : SQL = String.Empty

                ' An unknown or inactive code blocks focus, and lbl_Carteira keeps its previous
                ' text in that case.
                If Rst_Carteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Rst_Carteira.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Carteira.Close()

                Rst_Carteira = Nothing

            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            Variaveis.frm_Nome = Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rst_FrPagto As New Recordset
                Dim SQL As String = ""

                Rst_FrPagto.ActiveConnection = CnBanco
                Rst_FrPagto.CursorLocation = CursorLocationEnum.adUseClient

                ' Same switch as for the carteira. Both branches must yield a DS_FORMA_PAGAMENTO
                ' column for the label below.
                If validarFiliaisCarteiraPagamento Then
                    SQL = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, False, False)
                Else
                    SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_FrPagto, SQL) : SQL = String.Empty

                ' An empty result, meaning an unknown code or X_ATIVO not 1 in the plain query,
                ' sets e.Cancel and leaves lbl_FrPagto unchanged.
                If Rst_FrPagto.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Rst_FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_FrPagto.Close()

                Rst_FrPagto = Nothing

            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            Variaveis.frm_Nome = Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    ''' <summary>
    ''' This handler also serves txtMelhorDiaVencimento, so that box gets the same keystroke filter
    ''' as the freight code.
    ''' </summary>
    Private Sub txt_Frete_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress, txtMelhorDiaVencimento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Frete_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Freight is treated as required: an empty or non-numeric box shows the required message.
    ''' Neither case sets e.Cancel, so only a numeric code with no matching row holds focus.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating
        Try
            If txt_Frete.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
            ElseIf txt_Frete.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim Rst_Frete As Recordset

                Rst_Frete = New Recordset
                Dim SQL As String
                With Rst_Frete
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the carteira and payment lookups, this query has no X_ATIVO or branch
                    ' condition.
                    SQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Frete, SQL) : SQL = String.Empty

                    ' A missing code cancels validation, and the label keeps whatever it last
                    ' showed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                    Rst_Frete = Nothing
                End With

            Else
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(sender As System.Object, e As System.EventArgs) Handles btn_Frete.Click
        Try
            Variaveis.frm_Nome = Name & "_Frete"
            ' Unlike the other search buttons, this one passes an empty string as the second
            ' Centra_Pesquisa argument. The _Frete suffix on frm_Nome is the only freight-specific
            ' value given to the search.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SerieNF.GotFocus
        ' The series box uses the same ComFocus, SemFocus and keystroke filter as the other code
        ' boxes.
        Call ComFocus(Me, Me.txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, Me.txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The series search is reached through btn_SerieNF_Click, as with the other code
                ' boxes.
                btn_SerieNF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
