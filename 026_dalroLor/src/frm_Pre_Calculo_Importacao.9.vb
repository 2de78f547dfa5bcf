' Handles the field-level events of the import pre-calculation form: focus hints, keystroke
' filtering, and lookups and checks for the dates, payment method, currency, product, quantity and
' exchange rate. Each code field's Validating handler opens an ADODB recordset on the shared
' connection CnBanco. It shows the found description in a label and reports problems through the
' main form's ErrorProvider, cancelling the event when a code is not found so focus stays on the
' field. Search buttons and the search key set the shared frm_Nome before opening a search form.
' Saving goes through Gravar(0), and closing is cancelled or allowed according to
' Verifica_ErrorProvider.
Imports System.ComponentModel

Imports ADODB

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Although named for an entity, this handles the supplier button. The search form's caption is
    ''' set before Centra_Pesquisa opens it, and frm_Nome records this form's name for that shared
    ''' search window.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Fornecedores"
            ' Empty second argument and two False flags, unlike the product and payment searches,
            ' which pass a form name here.
            Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "MANIPULACAO DE CAMPOS"

    Private Sub txt_DtLancamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus
        ' Shows the hint text for the launch date when the field gains focus; the trailing 0 is
        ' passed unchanged to ComFocus.
        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus
        SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' Every typed character is passed to Numeros as its character code, and whatever code
        ' comes back replaces the key, so filtering happens before the text changes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty launch date only flags the ErrorProvider and leaves e.Cancel false, so
            ' focus may leave the field; the error stays set and is what Verifica_ErrorProvider
            ' sees when the form closes.
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text of only spaces passes the empty test above but fails this one, so it is neither
            ' flagged nor formatted. Non-blank text must pass Format_Data, which is given the box
            ' itself, or focus stays here.
            If Trim(txt_DtLancamento.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                    e.Cancel = True : Exit Sub
                End If
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pre_Calculo_Importacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-changes prompt and the error check apply only when the permissions
            ' recordset allows editing; otherwise the form closes with no checks.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                'SE NÃO PODE EDITAR, SE NÃO PODER EXCLUIR TAMBÉM NÃO PODE INCLUIR!!!
                If btn_Editar.Enabled = False Then

                    ' DefaultButton3 makes Cancel the default, so pressing Enter on the prompt
                    ' keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True : Exit Sub

                        Case MsgBoxResult.Yes
                            ' After saving, control still falls through to the ErrorProvider check
                            ' below, so a save that leaves field errors behind can still cancel
                            ' the close.
                            Call Gravar(0)

                        Case MsgBoxResult.No

                            ''TRATAMENTO PARA EXCEÇÃO, QUANDO, POR EXEMPLO REGISTRO FOR EXCLUÍDO POR OUTRO USUÁRIO.
                            frm_Principal.ErrorProvider.Clear()

                            ''TRATAMENTO PARA EXCEÇÃO QUANDO FOR UMA MDI PARA LIBERAR COMPLETAMENTE OS REGISTRO, POIS O EVENTO NÃO DO BOTÃO NÃO SERÁ DISPARADO.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' Dispose is called here only when the MDI parent is closing; for
                                ' other close reasons the form's own closing continues normally.
                                Me.Dispose()
                            End If

                    End Select
                End If

                ' Runs for every outcome except Cancel, and also when editing is enabled and no
                ' prompt appeared; the result of Verifica_ErrorProvider decides whether the close
                ' is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ' Same focus hint handling as the other fields, for the notes box.
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try

            ' Enter in the notes field works as a save shortcut; DefaultButton2 makes No the
            ' default answer, so a second Enter does not save by accident.
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar Dados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Importar_Doc.Click
        ' Import is offered only once the record code label holds a number; with an empty label
        ' nothing happens. frm_Chamou tells the import form which form opened it.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ' This field passes 1 as the last ComFocus argument where the date and currency fields
        ' pass 0.
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking the button
            ' beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            ' An empty payment code clears the description label and flags the error but does not
            ' cancel, so the user can move on; the flag then blocks closing through
            ' Verifica_ErrorProvider.
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            ' When the text still equals the value held in txt_DescCampo, no lookup is done and
            ' the label and error state are left as they were.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Db_Aux As New ADODB.Recordset
                Dim Sql As String

                Db_Aux.ActiveConnection = CnBanco
                ' A client-side cursor is needed so RecordCount returns the real row count; a
                ' server-side forward-only ADO cursor reports -1, which would pass the zero test
                ' below as if a row had been found.
                Db_Aux.CursorLocation = CursorLocationEnum.adUseClient

                ' When the branch check is enabled, the SQL comes from
                ' ValidarFiliaisFormaPagamento; otherwise only an active payment method (X_ATIVO =
                ' 1) with this code is accepted.
                If validarFiliaisCarteiraPagamento = True Then
                    Sql = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, False, False)
                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Db_Aux, Sql)
                Sql = String.Empty

                'SE NÃO RETORNOU NENHUM REGISTRO, NÃO DEU PRA NAVEGAR
                If Db_Aux.RecordCount = 0 Then
                    ' An unknown code keeps focus in the field via e.Cancel, and the label keeps
                    ' its previous text.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Db_Aux.Fields("DS_FORMA_PAGAMENTO").Value

                    ' An empty message is how Provider_Erro is asked to clear the icon for this
                    ' field.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Db_Aux.Close() : Db_Aux = Nothing

            Else
                ' Non-numeric text clears the label and flags the field but does not cancel,
                ' unlike the not-found case above.
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix on frm_Nome distinguishes this search from the currency
            ' search, which opens the same frm_PesqPadrao with "_Moeda".
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Unlike the other lookups, an empty or non-numeric code here is ignored without an
            ' error, since the field is only a search key.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim Db_Aux As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Db_CodFisc As Recordset
                Dim Sql As String

                ' Both variables point at the same Recordset object, so the query opened through
                ' Db_Aux is the one read through Db_CodFisc.
                Db_CodFisc = Db_Aux
                Db_CodFisc.ActiveConnection = CnBanco
                Db_CodFisc.CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_PRE_CALCULO FROM DBO.TBL_PRE_CALCULO_IMPORTACAO WHERE (CD_PRE_CALCULO = " & txt_Codigo.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Db_Aux, Sql)
                Sql = String.Empty

                ' A match stores the code in Codigo_Pesquisado before Localizar runs, so Localizar
                ' has the code to load.
                If Db_CodFisc.RecordCount > 0 Then
                    Codigo_Pesquisado = Db_CodFisc.Fields("CD_PRE_CALCULO").Value
                    Call Localizar()
                Else
                    ' A missing code does not cancel validation; instead the field is cleared and
                    ' Novo(0) is called, as the message tells the user.
                    MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If

                Db_CodFisc.Close() : Db_Aux = Nothing : Db_CodFisc = Nothing
            End If

            ' Reached for numeric and non-numeric input alike, resetting the status bar after the
            ' lookup.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Same search-key shortcut as the payment field, here opening the currency search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            ' The currency lookup follows the same steps as the payment lookup, but reads the
            ' DS_MOEDA column from SEL_FINANCEIRO_MOEDAS with no active filter.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim Db_Aux As New ADODB.Recordset
                Dim Db_Forn As Recordset
                Dim Sql As String

                Db_Forn = Db_Aux
                Db_Forn.ActiveConnection = CnBanco
                Db_Forn.CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Db_Aux, Sql)
                Sql = String.Empty

                'SE NÃO RETORNOU NENHUM REGISTRO, NÃO DEU PRA NAVEGAR
                If Db_Forn.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = Db_Forn.Fields("DS_MOEDA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    ' Called only after a currency is found and its error cleared; a failed lookup
                    ' leaves the current rate alone.
                    Call Get_Cotacao_Moeda()
                End If

                ' Close is called through the alias, since both variables refer to the one
                ' recordset; setting them to Nothing only drops the references.
                Db_Forn.Close() : Db_Aux = Nothing : Db_Forn = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

            ' Runs as soon as Centra_Pesquisa returns, so the rate is fetched again for whatever
            ' currency code the field then holds.
            Call Get_Cotacao_Moeda()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmbarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmbarque.GotFocus
        ComFocus(Me, txt_DtEmbarque, "Data de Embarque.", 0)
    End Sub

    Private Sub txt_DtEmbarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmbarque.LostFocus
        SemFocus(Me, txt_DtEmbarque, 1)
    End Sub

    Private Sub txt_DtEmbarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmbarque.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmbarque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmbarque.Validating
        Try

            ' Unlike the launch date, the shipment date is optional: blank text is accepted, and
            ' only non-blank text must pass Format_Data.
            If Trim(txt_DtEmbarque.Text) <> "" Then
                If Not Format_Data(txt_DtEmbarque, txt_DtEmbarque.Text) Then
                    e.Cancel = True : Exit Sub
                End If
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtChegada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtChegada.GotFocus
        ComFocus(Me, txt_DtChegada, "Data de Chegada.", 0)
    End Sub

    Private Sub txt_DtChegada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtChegada.LostFocus
        SemFocus(Me, txt_DtChegada, 1)
    End Sub

    Private Sub txt_DtChegada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtChegada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtChegada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtChegada.Validating
        Try

            ' Same optional-date rule as the shipment date, applied to the arrival date.
            If Trim(txt_DtChegada.Text) <> "" Then
                If Not Format_Data(txt_DtChegada, txt_DtChegada.Text) Then
                    e.Cancel = True : Exit Sub
                End If
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD also receives the text of the focused control, so the accepted key can depend
        ' on what is already typed, not only on the key itself.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub

            ' The text is converted to a number for this comparison using the current culture, so
            ' "0" or "0,00" becomes 1 and a zero rate never remains. Blank or non-numeric text
            ' also becomes 1 before Formata_Campos runs.
            If Not IsNumeric(txt_VlCotacao.Text) OrElse CDbl(txt_VlCotacao.Text) = 0 Then txt_VlCotacao.Text = 1
            ' Formata_Campos runs after the rate has been forced to a nonzero number.
            Call Formata_Campos()

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' Product validation follows the same lookup steps as currency and payment, without a
            ' follow-up call on success.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim Db_Aux As New ADODB.Recordset

                Dim DB_Tab As Recordset
                Dim Sql As String

                DB_Tab = Db_Aux
                DB_Tab.ActiveConnection = CnBanco
                DB_Tab.CursorLocation = CursorLocationEnum.adUseClient

                ' The typed text is compared both as a numeric material code and as a quoted
                ' barcode string, so "7891" finds a product whose CD_MATERIAL is 7891 or whose
                ' CD_CODBARRA is '7891'. Since IsNumeric gates this block, only numeric barcodes
                ' can be entered.
                Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI, VL_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, DS_OBSNF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "')"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Db_Aux, Sql)
                Sql = String.Empty

                If DB_Tab.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Produto.Text = DB_Tab.Fields("DS_MATERIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' Same alias cleanup as the other lookups: one Close, then both references
                ' dropped.
                DB_Tab.Close() : Db_Aux = Nothing : DB_Tab = Nothing
            Else
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' The plain form name goes into frm_Nome here, with no field suffix, as with the
            ' supplier search.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Quantity uses the same decimal key filter as the exchange rate.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            ' Unlike the exchange rate, quantity gets no zero or blank replacement; its text goes
            ' to Formata_Campos as typed.
            Call Formata_Campos()

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
