' Handles part of the event logic of a form that posts settlements (baixas) against títulos: the
' discount percentage, two accounting-account lookup fields, the other-additions and
' other-deductions amounts, an accounting-table field, a ledger query menu item and batch
' settlement from a Modelo de Baixa. Field handlers follow one pattern: GotFocus and LostFocus
' call ComFocus and SemFocus, KeyPress swaps each typed character for a helper's result, KeyDown
' opens a search form, and Validating checks the entry or looks it up. The search forms are opened
' with Centra_Pesquisa after the shared frm_Nome is set to a tag for the calling field. The model
' button fills the fields item by item and runs their Validating handlers in order, then saves
' each item.
Imports ADODB
Imports Mivorio.Empresarial.Design.ViewModels
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

#Region "TEXT-BOX"

#Region "ZonaInsercaoDados"

#Region "Txt_PercentualDesconto"

    ''' <summary>
    ''' Recomputes the discount amount from the percentage and the received amount. For example, 10
    ''' with a received value of 250 gives a discount of 250 * 0.10 = 25.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try

            ' When the text still equals txt_DescCampo the handler leaves at once, so any error
            ' icon stays and no recalculation runs.
            If txt_PrDesconto.Text = txt_DescCampo Then Exit Sub 'Procedimento para não dar eventos desnecessários à Texbox
            ' Clears any earlier error icon on the field before the new value is checked.
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)


            ' Formata_Campos runs before the comparison and again after each branch, so the field
            ' texts are formatted both before and after the discount is worked out.
            Formata_Campos()

            ' The Text is compared to a number by implicit conversion, so a non-numeric entry
            ' throws here and ends up in the Catch with the fields unchanged.
            If txt_PrDesconto.Text > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' An entry over 100 zeroes both the percentage and the amount and returns focus to
                ' the percentage, so no discount above the whole received value is kept.
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
            Else
                txt_VlDesconto.Text = txt_VlRecebido.Text * (txt_PrDesconto.Text / 100)
                Formata_Campos()
            End If 'Fim Validação campo

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "DROP-DOWN"

#Region "Outros_Acrescimos"

#Region "Txt_Conta_Contabil _Outros_Acrescimos"

    ''' <summary>
    ''' The two account fields below, for other additions and other deductions, use the same handler
    ''' set; they differ only in their controls and in the frm_Nome suffix.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos.GotFocus

        ComFocus(Me, txt_Conta_Contabil_OutrosAcrescimos, "Código da Conta Contábil.", 1)

    End Sub
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos.LostFocus

        SemFocus(Me, txt_Conta_Contabil_OutrosAcrescimos, 1)

    End Sub
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq runs the search button's handler directly,
            ' with the same effect as clicking it.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_OutrosAcrescimos_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos.KeyPress
        ' Each typed character is replaced by what Letras returns for it, so the helper decides
        ' which keystrokes reach the box.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub
    ''' <summary>
    ''' Takes one of three paths: a numeric code is looked up in the chart of accounts, non-numeric
    ''' text opens the account search, and empty text clears the description and error.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos.Validating

        Try

            If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                ' DoEvents lets the status bar repaint before the lookup query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim RsConta As New ADODB.Recordset
                Dim Sql As String

                With RsConta
                    .ActiveConnection = CnBanco
                    ' In ADO, 3 selects a client-side cursor, which makes the RecordCount check
                    ' below report the real number of rows.
                    .CursorLocation = 3
                End With

                ' Only accounts of the current company (Codigo_Empresa) with X_TIPO = 0 and
                ' X_ATIVO = 1 are matched, so a code that exists but is inactive or of another
                ' type counts as not found.
                Sql = "SELECT DS_CONTA " & _
                      "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                      "WHERE (CD_CONTA = " & txt_Conta_Contabil_OutrosAcrescimos.Text & ") AND " & _
                      "(CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConta, Sql)
                Sql = String.Empty

                If RsConta.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Setting Cancel keeps focus in the box, so the user can't leave it with an
                    ' unknown code.
                    e.Cancel = True

                Else

                    ' With a match, the first row's DS_CONTA becomes the account description shown
                    ' beside the field.
                    lbl_Conta_CTB_OutrosAcrescimos.Text = RsConta.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed on both the found and not-found paths before the
                ' reference is dropped.
                RsConta.Close()
                RsConta = Nothing

            Else

                If txt_Conta_Contabil_OutrosAcrescimos.Text <> "" Then

                    ' The shared frm_Nome gets the same suffix that the search button uses, so
                    ' typing text and clicking the button open the search in the same context.
                    frm_Nome = Me.Name & "_Outros_Acrescimos"

                    Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                    ' After the search returns, text that is still non-numeric is cleared with its
                    ' description and error icon, so no free text stays in a code field.
                    If Not IsNumeric(txt_Conta_Contabil_OutrosAcrescimos.Text) Then

                        txt_Conta_Contabil_OutrosAcrescimos.Text = ""
                        lbl_Conta_CTB_OutrosAcrescimos.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos, "", ErrorIconAlignment.MiddleLeft)
                    End If

                Else

                    ' Empty text is never numeric, so this branch always clears the field, its
                    ' description and its error icon.
                    If Not IsNumeric(txt_Conta_Contabil_OutrosAcrescimos.Text) Then

                        txt_Conta_Contabil_OutrosAcrescimos.Text = ""
                        lbl_Conta_CTB_OutrosAcrescimos.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search for the other-additions account; the Validating handler
    ''' reaches the same search when non-numeric text is typed.
    ''' </summary>
    Private Sub btn_Conta_Contabil_OutrosAcrescimos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil_OutrosAcrescimos.Click

        Try

            frm_Nome = Me.Name & "_Outros_Acrescimos"

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region

#Region "Outras_Dedusioes"

#Region "Txt_Conta_Contabil_OutrasDeducoes"

    Private Sub txt_Conta_Contabil_OutrasDeducoes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_OutrasDeducoes.GotFocus

        ComFocus(Me, txt_Conta_Contabil_OutrasDeducoes, "Código da Conta Contábil.", 1)

    End Sub
    Private Sub txt_Conta_Contabil_OutrasDeducoes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_OutrasDeducoes.LostFocus

        SemFocus(Me, txt_Conta_Contabil_OutrasDeducoes, 1)

    End Sub
    Private Sub txt_Conta_Contabil_OutrasDeducoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_OutrasDeducoes_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conta_Contabil_OutrasDeducoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub
    ''' <summary>
    ''' Same three-way check as the other-additions account: a numeric code is queried, and the
    ''' field is rejected with Cancel when no active account of this company matches it.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrasDeducoes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes.Validating

        Try

            If IsNumeric(txt_Conta_Contabil_OutrasDeducoes.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim RsConta As New ADODB.Recordset
                Dim Sql As String

                With RsConta
                    .ActiveConnection = CnBanco
                    ' The client-side cursor (3) is what allows the RecordCount test below.
                    .CursorLocation = 3
                End With

                Sql = "SELECT DS_CONTA " & _
                      "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                      "WHERE (CD_CONTA = " & txt_Conta_Contabil_OutrasDeducoes.Text & ") AND " & _
                      "(CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConta, Sql)
                Sql = String.Empty

                If RsConta.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Keeps focus in the box until a valid code is entered or the field is
                    ' emptied.
                    e.Cancel = True

                Else

                    lbl_Conta_CTB_OutrasDeducoes.Text = RsConta.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes, "", ErrorIconAlignment.MiddleLeft)

                End If

                RsConta.Close()
                RsConta = Nothing

            Else

                If txt_Conta_Contabil_OutrasDeducoes.Text <> "" Then

                    ' The "_Outras_Deducoes" suffix distinguishes this field from the
                    ' other-additions account, which opens the same search form.
                    frm_Nome = Me.Name & "_Outras_Deducoes"

                    Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                    If Not IsNumeric(txt_Conta_Contabil_OutrasDeducoes.Text) Then

                        txt_Conta_Contabil_OutrasDeducoes.Text = ""
                        lbl_Conta_CTB_OutrasDeducoes.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes, "", ErrorIconAlignment.MiddleLeft)

                    End If

                Else

                    ' Empty text is never numeric, so this always resets the field, description
                    ' and error icon.
                    If Not IsNumeric(txt_Conta_Contabil_OutrasDeducoes.Text) Then

                        txt_Conta_Contabil_OutrasDeducoes.Text = ""
                        lbl_Conta_CTB_OutrasDeducoes.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes, "", ErrorIconAlignment.MiddleLeft)

                    End If

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the chart-of-accounts search in the other-deductions context, matching the suffix used
    ''' in Validating.
    ''' </summary>
    Private Sub btn_Conta_Contabil_OutrasDeducoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil_OutrasDeducoes.Click

        Try

            frm_Nome = Me.Name & "_Outras_Deducoes"

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "OutrosAcrescimos"

#Region "TXT_VLOUTROS_ACRESCIMOS"

    Private Sub txt_VlOutros_Acrescimos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutros_Acrescimos.GotFocus
        ComFocus(Me, txt_VlOutros_Acrescimos, "Valor de Outros Acréscimos.", 0)
    End Sub
    Private Sub txt_VlOutros_Acrescimos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutros_Acrescimos.KeyPress
        ' NumerosD receives the character code together with the current text of the focused box
        ' (this box during its own KeyPress), and its result replaces the typed character.
        e.KeyChar = System.Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlOutros_Acrescimos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutros_Acrescimos.LostFocus
        SemFocus(Me, txt_VlOutros_Acrescimos, 1)
    End Sub
    ''' <summary>
    ''' Apart from the txt_DescCampo early exit, the only step is Formata_Campos; no range check is
    ''' made on this amount.
    ''' </summary>
    Private Sub txt_VlOutros_Acrescimos_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutros_Acrescimos.Validating

        Try

            If txt_VlOutros_Acrescimos.Text = txt_DescCampo Then Exit Sub 'Procedimento para não dar eventos desnecessários à Texbox

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "OutrasDeducoes"

#Region "TXT_VLOUTRAS_DEDUCOES"

    Private Sub txt_VlOutras_Deducoes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras_Deducoes.GotFocus
        ComFocus(Me, txt_VlOutras_Deducoes, "Valor de Outras Deduções.", 0)
    End Sub
    Private Sub txt_VlOutras_Deducoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras_Deducoes.KeyPress
        ' Same keystroke handling as other additions: the helper sees the character code and the
        ' box's current text.
        e.KeyChar = System.Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlOutras_Deducoes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras_Deducoes.LostFocus
        SemFocus(Me, txt_VlOutras_Deducoes, 1)
    End Sub
    ''' <summary>
    ''' Leaves early when the text equals txt_DescCampo; otherwise only reformats the fields.
    ''' </summary>
    Private Sub txt_VlOutras_Deducoes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras_Deducoes.Validating

        Try

            If txt_VlOutras_Deducoes.Text = txt_DescCampo Then Exit Sub 'Procedimento para não dar eventos desnecessários à Texbox

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region


#Region "MenuPlataforma"
    '-------------------EVENTO DE CLIQUE DO DE SELEÇÃO-------------------

    Private Sub btn_Modelo_Baixa_Click(sender As Object, e As EventArgs) Handles btn_Modelo_Baixa.Click
        ' One CancelEventArgs is passed to every Validating call below, and its Cancel flag is
        ' never read here, so a field rejected by its handler does not stop the loop or the save.
        Dim aCancelaEventArgsPerson As New System.ComponentModel.CancelEventArgs
        ' The date typed before the model was chosen is saved so it can be put back if the prompt
        ' is cancelled, and later reapplied to each item.
        Dim BkpDtRecebimento As String = txt_DtRecebimento.Text
        Try


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo de Baixa."
            Application.DoEvents()
            ' A fresh Modelo_Baixa_Titulos is created before the search opens, so no items from an
            ' earlier selection remain.
            ModeloBaixa = New Modelo_Baixa_Titulos

            Variaveis.frm_Nome = Me.Name & "_Pesquisa"
            Call Procedures.Centra_Pesquisa(frm_PesqModelo_Baixa_Titulos, "frm_Modelo_Baixa_Titulos", False, False)

            ' Both a non-null item list and the X_Modelo_Baixa_Titulo flag are needed to go on;
            ' with the flag set but no items the user is told the model is empty, and with the
            ' flag clear no model was chosen.
            If Not IsNothing(ModeloBaixa.Itens) And X_Modelo_Baixa_Titulo Then
                If MsgBox("Confirma Baixar o Lançamento de Acordo com o Modelo de Baixa de Título Selecionado?",
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                    My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                ' The date prompt is worded for receipt (CR) or payment (CP) by the flags; when
                ' neither flag is set, no prompt appears and the current date is kept.
                If X_Baixa_CR = True Then
                    Dim Mensagem As String = "Informe a data do Recebimento: "
                    Dim Titulo As String = "Data de Recebimento - CR"
                    Dim Valor As String = txt_DtRecebimento.Text
                    ' InputBox returns an empty string on Cancel as well as on an empty entry;
                    ' both abort the operation, and any non-empty text is accepted here and left
                    ' to the date's Validating handler.
                    Dim Retorno As Object = InputBox(Mensagem, Titulo, Valor, -1, -1)

                    If Not String.IsNullOrEmpty(CType(Retorno, String)) Then
                        txt_DtRecebimento.Text = CType(Retorno, String)
                        BkpDtRecebimento = txt_DtRecebimento.Text
                    ElseIf (String.IsNullOrEmpty(CType(Retorno, String))) Then
                        MsgBox("A Data inserida não está correta!" & System.Environment.NewLine & "Operação Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        txt_DtRecebimento.Text = BkpDtRecebimento
                        Exit Sub
                    End If

                    ' Running the date's Validating handler now applies the new date before the
                    ' model's values are calculated.
                    txt_DtRecebimento_Validating(sender, aCancelaEventArgsPerson)
                ElseIf X_Baixa_CP = True Then
                    Dim Mensagem As String = "Informe a data do Pagamento: "
                    Dim Titulo As String = "Data de Pagamento - CP"
                    Dim Valor As String = txt_DtRecebimento.Text
                    Dim Retorno As Object = InputBox(Mensagem, Titulo, Valor, -1, -1)

                    If Not String.IsNullOrEmpty(CType(Retorno, String)) Then
                        txt_DtRecebimento.Text = CType(Retorno, String)
                        BkpDtRecebimento = txt_DtRecebimento.Text
                    ElseIf (String.IsNullOrEmpty(CType(Retorno, String))) Then
                        MsgBox("A Data inserida não está correta!" & System.Environment.NewLine & "Operação Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        txt_DtRecebimento.Text = BkpDtRecebimento
                        Exit Sub
                    End If

                    txt_DtRecebimento_Validating(sender, aCancelaEventArgsPerson)
                End If


                ' Both model calculations run once before the loop, taking the current balance and
                ' the form's interest and fine values; the item amounts are read only after these
                ' calls.
                ModeloBaixa.calcularPrBaixa(CDbl(ed_VlSaldo.Text))
                ModeloBaixa.CalcularValorJurosMulta(X_Gerar_Multa_Separado, CDbl(txt_VlJuros.Text), CDbl(txt_VlMulta.Text))

                ' Items are processed in ascending Cd_Item order, and each pass fills the fields
                ' in a fixed order (currency, bank account, history, account, date, amount) and
                ' runs each Validating handler right after its field is set.
                For Each Itens In (From x In ModeloBaixa.Itens Order By x.Cd_Item).ToList

                    txt_Moeda.Text = Itens.Cd_Moeda.ToString
                    txt_Moeda_Validating(sender, aCancelaEventArgsPerson)

                    txt_Conta_Corrente.Text = Itens.Cd_Conta_Corrente.ToString
                    txt_Conta_Corrente_Validating(sender, aCancelaEventArgsPerson)

                    txt_Historico.Text = Itens.Cd_Historico.ToString
                    txt_Historico_Validating(sender, aCancelaEventArgsPerson)

                    txt_Conta_CTB.Text = Itens.Cd_Conta_Contabil.ToString
                    txt_Conta_CTB_Validating(sender, aCancelaEventArgsPerson)

                    ' The saved date is written back on every pass instead of relying on it to
                    ' survive Novo(0) from the previous item.
                    txt_DtRecebimento.Text = BkpDtRecebimento
                    txt_DtRecebimento_Validating(sender, aCancelaEventArgsPerson)

                    ' The period is replaced by a comma, so a value shown as 1234.5 is written as
                    ' 1234,5 before the received amount is validated.
                    txt_VlRecebido.Text = Itens.Vl_ABaixar.ToString.Replace(".", ",").ToString
                    txt_VlRecebido_Validating(sender, aCancelaEventArgsPerson)

                    txt_VlMulta.Text = Itens.Vl_Multa.ToString.Replace(".", ",").ToString
                    txt_VlJuros.Text = Itens.Vl_Juros.ToString.Replace(".", ",").ToString

                    ' carregarItemAtual is given this item's code just before ToString fills the
                    ' observation field.
                    ModeloBaixa.carregarItemAtual(Itens.Cd_Item)
                    txt_OBS.Text = ModeloBaixa.ToString

                    ' Each model item is saved as its own settlement with Gravar(0), and Novo(0)
                    ' follows before the next item's fields are filled.
                    Gravar(0)
                    Novo(0)

                Next Itens
            ElseIf X_Modelo_Baixa_Titulo Then
                MsgBox("O Modelo de Baixa selecionado não possui itens cadastrados!" & System.Environment.NewLine & "Verifique os itens no cadastro do modelo selecionado ou selecione outro modelo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' Nothing was selected, so no record is touched.
                MsgBox("Nenhum modelo de baixa foi selecionado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally
            ' Finally also runs on every Exit Sub and after any caught error, so the selection
            ' flag is always cleared before the next click.
            X_Modelo_Baixa_Titulo = False

        End Try

    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Leave(sender As Object, e As EventArgs) Handles Me.Leave
    End Sub

#End Region

#Region "ConsultaContabil"

    'Chama Formulário Consulta Contábil
    Private Sub mnu_Consulta_Lancamentos_Contabeis_Click(sender As Object, e As EventArgs) Handles mnu_Consulta_Lancamentos_Contabeis.Click

        ' The ledger query needs a selected settlement (a numeric ed_Item) and no unsaved edits,
        ' which an enabled Save button signals.
        If Not IsNumeric(ed_Item.Text) Then
            MsgBox("Selecione a baixa para continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        ElseIf btn_Salvar.Enabled Then
            MsgBox("Salve as alterações para continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        ' frm_Nome is the plain form name here, with no suffix, and the same value is passed as
        ' the caller to the query form.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)

    End Sub

#End Region


#Region "Txt_TabelaContabil"
    'Janela de Pesquisa de Tabela Contabil
    Private Sub btn_TabelaContabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click
        Try

            ' The search gets the literal form name as its caller, while frm_Nome carries the
            ' "_Tabela_Contabil" suffix for this field.
            frm_Nome = Me.Name & "_Tabela_Contabil"

            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Baixa_Titulos_Baixa", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        SemFocus(Me, txt_TabelaContabil, 1)
    End Sub


    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        ' Unlike the amount fields, this box uses Numeros, which receives only the character code
        ' and not the current text.
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            ' The search key opens the accounting-table search through the button's own handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_TabelaContabil_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
