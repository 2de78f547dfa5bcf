' Event handlers for the header fields of the quotation form, all following one pattern. GotFocus
' and LostFocus hand the box to ComFocus and SemFocus, and KeyPress swaps the typed character for
' what a helper returns. Validating looks codes up in the database through an ADO recordset and
' Abrir_RecordSet, then fills a label and sets or clears the icon on frm_Principal.ErrorProvider.
' The value boxes raise the shared X_Alterou_Valores flag and call Formata_Campos. The currency,
' issue date and currency picker paths end in Get_Cotacao_Moeda. Each exception goes to
' Trata_Erros with the handler's name.
Imports System.Math

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key calls the button's click handler directly, so the key and the
    ''' button open the same search. The KeyEventArgs is passed on as the EventArgs argument.
    ''' </summary>
    Private Sub txt_PrEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_PrEntrega_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The typed character is replaced by the code Numeros returns for it. It is converted back to
    ''' a Char because KeyChar must stay a character.
    ''' </summary>
    Private Sub txt_PrEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed delivery-term code and shows its description in lbl_PrEntrega. An unknown
    ''' code keeps focus in the box; non-numeric text, including empty, clears the label and error
    ''' without blocking.
    ''' </summary>
    Private Sub txt_PrEntrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrEntrega.Validating

        Dim X_Programa As String

        Try
            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and error
            ' icon as they were.
            If txt_PrEntrega.Text = txt_DescCampo Then Exit Try
            ' The code goes into the SQL text only after IsNumeric accepts it, so text that is not
            ' numeric never reaches the query.
            If IsNumeric(txt_PrEntrega.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim AdoCn_Pesquisa As New ADODB.Recordset

                With AdoCn_Pesquisa
                    .ActiveConnection = CnBanco
                    ' Cursor location 3 is the client-side cursor in ADO, which makes RecordCount
                    ' a real count for the zero-row test below.
                    .CursorLocation = 3

                    X_Programa = "SELECT DS_PRAZO_ENTREGA FROM DBO.TBL_PRAZO_ENTREGA " &
                                 "WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, AdoCn_Pesquisa, X_Programa)

                    X_Programa = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until a code with
                        ' a matching row is entered or the text stops being numeric.
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed before its reference is dropped so the query's
                    ' resources are released here, not left to garbage collection.
                    .Close()
                End With

                AdoCn_Pesquisa = Nothing
            Else
                lbl_PrEntrega.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name just before the search window opens, so the search can
    ''' tell which form asked. The delivery-term lookup uses the plain form name.
    ''' </summary>
    Private Sub btn_PrEntrega_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrEntrega.Click
        Try
            frm_Nome = Me.Name : Call Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_Conhecimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Conhecimento.GotFocus
        Call ComFocus(Me, txt_VlFrete_Conhecimento, "Valor do Frete a Pagar.", 0)
    End Sub

    ''' <summary>
    ''' e.Handled takes the result of Verifica_Itens, so when it returns True the keystroke is
    ''' suppressed. KeyChar is still rewritten by NumerosD, which also receives the focused box's
    ''' current text.
    ''' </summary>
    Private Sub txt_VlFrete_Conhecimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_Conhecimento.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Conhecimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Conhecimento.LostFocus
        Call SemFocus(Me, txt_VlFrete_Conhecimento, 1)
    End Sub

    ''' <summary>
    ''' The Formata_Campos call is skipped when the text equals txt_DescCampo. Otherwise the form's
    ''' fields are formatted again after a freight change.
    ''' </summary>
    Private Sub txt_VlFrete_Conhecimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_Conhecimento.Validating
        Try
            If txt_VlFrete_Conhecimento.Text = txt_DescCampo Then Exit Try

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any text change, including one made from code, marks the values as changed. The same shared
    ''' flag is raised by the other value boxes in this file.
    ''' </summary>
    Private Sub txt_VlFrete_Conhecimento_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Conhecimento.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlFrete_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.", 0)
    End Sub

    ''' <summary>
    ''' Same key handling as the other freight box: Verifica_Itens decides suppression, and NumerosD
    ''' rewrites the character using the active control's text.
    ''' </summary>
    Private Sub txt_VlFrete_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF, 1)
    End Sub

    ''' <summary>
    ''' Raises the shared X_Alterou_Valores flag for this freight box as well.
    ''' </summary>
    Private Sub txt_VlFrete_NF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlFrete_NF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            If txt_VlFrete_NF.Text = txt_DescCampo Then Exit Try

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Impostos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impostos.GotFocus
        Call ComFocus(Me, txt_Impostos, "Descrição dos Impostos da Cotação.", 0)
    End Sub

    ''' <summary>
    ''' The tax description goes through Letras with False as its second argument, not the numeric
    ''' filters used by the value boxes.
    ''' </summary>
    Private Sub txt_Impostos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impostos.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Impostos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impostos.LostFocus
        Call SemFocus(Me, txt_Impostos, 1)
    End Sub

    Private Sub txt_VlOutras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.GotFocus
        Call ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

    ''' <summary>
    ''' Uses the same Verifica_Itens gate and NumerosD rewrite as the freight boxes.
    ''' </summary>
    Private Sub txt_VlOutras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.LostFocus
        Call SemFocus(Me, txt_VlOutras, 1)
    End Sub

    ''' <summary>
    ''' Changes to the other values box also raise the shared change flag.
    ''' </summary>
    Private Sub txt_VlOutras_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.TextChanged
        X_Alterou_Valores = True
    End Sub

    ''' <summary>
    ''' Reformats the form's fields after an other-values change, unless the text equals
    ''' txt_DescCampo.
    ''' </summary>
    Private Sub txt_VlOutras_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = txt_DescCampo Then Exit Try

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the currency picker, exactly as clicking btn_Moeda does.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the currency code against SEL_FINANCEIRO_MOEDAS and fills lbl_Moeda. A code with no
    ''' row cancels validation. Non-numeric text clears the label and error without blocking.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Dim X_Programa As String

        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Try
            If IsNumeric(txt_Moeda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()

                Dim AdoCn_Pesquisa As New ADODB.Recordset

                With AdoCn_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    X_Programa = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS " &
                                 "WHERE CD_MOEDA = " & txt_Moeda.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, AdoCn_Pesquisa, X_Programa)

                    X_Programa = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                        ' Get_Cotacao_Moeda runs only when the code was found, after the label and
                        ' error icon are updated. An unknown currency never triggers it.
                        Call Get_Cotacao_Moeda()
                    End If

                    .Close()
                End With

                AdoCn_Pesquisa = Nothing
            Else
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix on frm_Nome separates this picker from other lookups on the
            ' form. Get_Cotacao_Moeda runs once Centra_Pesquisa returns, whether or not a currency
            ' was picked.
            frm_Nome = Me.Name & "_Moeda" : Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            Call Get_Cotacao_Moeda()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the issue date and then calls Get_Cotacao_Moeda. The date is presumably an input to
    ''' the exchange rate, so the rate is fetched again each time validation reaches the end.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date shows the required-field icon but does not set e.Cancel, so focus can
            ' still leave. Get_Cotacao_Moeda is skipped in that case.
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Try
            End If

            ' Text made only of spaces passes the empty check above but fails this one.
            ' Format_Data is then skipped, and Get_Cotacao_Moeda still runs.
            If Trim(txt_DtEmissao.Text) <> "" Then
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                    ' A date Format_Data rejects cancels validation and returns before the
                    ' exchange rate is fetched.
                    e.Cancel = True
                    Exit Try
                End If
            End If

            Call Get_Cotacao_Moeda()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Finds a stored quotation by its code and loads it through Localizar, or warns and resets the
    ''' form with Novo(0). The code only searches; it is never used to create a record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Try
            If IsNumeric(txt_Codigo.Text) = True Then
                ' X_Periodo collects extra WHERE clauses. It stays empty when no valid period is
                ' shown and the user-configuration call adds nothing.
                Dim X_Periodo As String = ""
                Dim AdoCn_Pesquisa As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                Dim X_Programa As String

                With AdoCn_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The period in the status bar is read as characters 1 to 10 and as up to 24
                    ' characters from position 14, so positions 11 to 13 act as a separator. The
                    ' filter is added only when both parts parse as dates.
                    If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                        ' Both bounds are re-emitted as yyyy-MM-dd and converted on the server
                        ' with style 102. The query therefore does not depend on the client's date
                        ' format.
                        X_Periodo = " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If

                    ' Appends whatever clause Funcoes returns for the user's setting on viewing
                    ' other users' purchase entries. This narrows the search along with the
                    ' period.
                    X_Periodo = X_Periodo & Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()

                    ' Matches the code inside the current Codigo_Empresa and Codigo_Filial. A code
                    ' from another company or branch is reported as not found.
                    X_Programa = "SELECT CD_COTACAO FROM DBO.TBL_COMPRAS_COTACAO " &
                                 "WHERE (CD_COTACAO = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                                 "(CD_FILIAL = " & Codigo_Filial & ")" & X_Periodo & ""

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, AdoCn_Pesquisa, X_Programa)

                    X_Programa = ""

                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado must be set before Localizar, which is called right
                        ' after and loads the quotation for that value.
                        Codigo_Pesquisado = .Fields("CD_COTACAO").Value

                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        ' Clearing the box and calling Novo(0) resets the form after the warning.
                        ' The focus call above runs only when the box is enabled.
                        txt_Codigo.Text = "" : Call Novo(0)
                    End If

                    .Close()
                End With

                AdoCn_Pesquisa = Nothing
            End If

            ' The status bar is reset here even when the code was not numeric and no query ran. It
            ' is not reached when an exception is thrown.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Referente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Dados/Informações no Cabeçalho do Orçamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub

    Private Sub txt_VlCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    ''' <summary>
    ''' Typing into the exchange-rate box is filtered by NumerosD, with no Verifica_Itens gate, so
    ''' it is accepted whatever that check would return.
    ''' </summary>
    Private Sub txt_VlCotacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        Call SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    ''' <summary>
    ''' Forces a usable exchange rate and then reformats the fields. Text that CDbl cannot parse,
    ''' such as an empty box, throws and ends up in Trata_Erros.
    ''' </summary>
    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Try

            ' A rate that parses to zero is replaced with 1. For example, entering 0 leaves the
            ' box showing 1 before Formata_Campos runs, so the rate is never left at zero.
            If CDbl(txt_VlCotacao.Text) = 0 Then
                txt_VlCotacao.Text = 1
            End If

            Call Formata_Campos()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
