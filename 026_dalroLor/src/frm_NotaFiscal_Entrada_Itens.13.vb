' Handles focus, keystroke and validation events for the fields of the incoming invoice item form.
' The code fields for accounting history, lot and conversion unit look up their description in the
' database on Validating. The discount fields keep the percentage and the value in step with
' ed_VlTotal. The link labels open a registration form modally and then validate the field again.
' Each lookup opens a client-side ADODB Recordset on ConexaoBd.CnBanco through Abrir_RecordSet,
' sets or clears the error icon with Provider_Erro, and raises e.Cancel when no row matches.
' Handlers that open other forms first set shared variables such as frm_Nome, frm_Chamou and
' Codigo_Pesquisado, so those assignments must come before the call.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.FormBase.FundoForm

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty text gets a "required" error but does not cancel, so focus can still leave the field.
    ''' Numeric text is looked up and an unknown code cancels the focus change. Non-numeric text
    ''' only clears the label and the error.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Historico.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo the handler leaves at once, keeping the current
            ' label and error icon.
            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                ' DoEvents lets the status bar message repaint before the blocking query runs.
                Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset
                Dim WSQL As String

                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' The cursor location is set to client side before opening, so RecordCount
                    ' reports the real row count that the empty check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only rows with X_ATIVO = 1 match, so an inactive history code is reported as
                    ' not found.
                    WSQL = "SELECT DS_HISTORICO " &
                           "FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, WSQL)

                    WSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until a code that exists is typed.
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        ' The empty message clears any error icon left by an earlier failed
                        ' attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Pesquisa = Nothing

            Else
                ' Non-numeric text is never sent to the database and leaves no error icon.
                lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The exception message is passed on together with the name of the failing handler.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        ' ComFocus gets the hint text shown while this field has focus. The matching SemFocus call
        ' on LostFocus passes 1 instead of 0.
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the lot search, the same as clicking
            ' btn_Lote.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Lote_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' The typed character is sent to Numeros as an integer code and replaced by the character
        ' it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Follows the history lookup pattern, except that an empty lot is only an error when
    ''' EspecieNFSe is False and the query has no active flag.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' When EspecieNFSe is True this check is skipped. Empty text is not numeric, so it
            ' reaches the Else branch, which clears the label and the error.
            If txt_Lote.Text.Equals("") AndAlso EspecieNFSe = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Lote.Text = ""
                Exit Sub
            End If

            If txt_Lote.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset
                Dim WSQL As String

                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' No X_ATIVO filter is applied here, so every lot with the code matches,
                    ' unlike the history lookup.
                    WSQL = "SELECT DS_LOTE " &
                           "FROM DBO.TBL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, WSQL)

                    WSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A lot code with no matching row keeps focus in the field.
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Pesquisa = Nothing

            Else
                lbl_Lote.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' frm_Nome carries this form's name to the search form opened next.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLotes, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    ''' <summary>
    ''' Enter checks the 100% limit at once, before Validating runs. On overflow both discount
    ''' fields are zeroed and focus returns to the percentage field.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()
            ' This handler has no Try block, so an error from the CDbl conversion is not handled
            ' here.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
            End If
        End If
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' NumerosD gets the key code and the active control's current text. The character it
        ' returns replaces the one typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    ''' <summary>
    ''' Derives the discount value from the percentage as ed_VlTotal × percentage / 100; for
    ''' example, a total of 250.00 at 10 gives 25.00.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        If txt_PrDesconto.Text <> txt_DescCampo Then
            Formata_Campos()
            ' A percentage above 100 is reset to 0 before the value is derived, so the discount
            ' value then becomes 0 as well.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
            End If
            txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
            Formata_Campos()
        End If
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    ''' <summary>
    ''' Inverse of the percentage handler: percentage = value / ed_VlTotal × 100. For example, 25.00
    ''' against a total of 250.00 gives 10.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        If txt_VlDesconto.Text <> txt_DescCampo Then
            Formata_Campos()
            ' A value larger than the total zeroes both discount fields and returns focus to the
            ' value field.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Formata_Campos()
            Else
                ' The If operator evaluates only the chosen branch, so a total of 0 yields 0%
                ' without reaching the division.
                txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)
                Formata_Campos()
            End If
        End If
    End Sub

    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click
        ' The price table search opens only when the product field holds a numeric code.
        If IsNumeric(txt_Produto.Text) Then
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)
        End If
    End Sub

    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        ' "CHAMOU_CADASTRO" in frm_Nome, together with this form's name in frm_Chamou, is set
        ' before the registration form is shown.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) Then
            ' Codigo_Pesquisado is assigned only for numeric text. Otherwise it keeps its previous
            ' value, because this handler does not reset it the way lkb_Lote_LinkClicked does.
            Codigo_Pesquisado = CLng(txt_Produto.Text)
        End If
        ' The current error text is saved so it can be put back if the field still equals
        ' txt_DescCampo after the modal form closes.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        ' notaFiscalServico decides whether the service form or the materials form is opened.
        If notaFiscalServico Then
            CentraMDIFilho_Modal(frm_Servicos)
        Else
            CentraMDIFilho_Modal(frm_Materiais)
        End If

        If txt_Produto.Text = txt_DescCampo Then
            ' Restores the saved error message, since opening the modal form may have changed it.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Produto.Text) Then
            ' A new CancelEventArgs is passed and its Cancel result is not read. Moving focus back
            ' to the field means the normal Validating runs again when focus next leaves it.
            Dim Cancel As New CancelEventArgs
            txt_Produto_Validating(Me, Cancel)
            txt_Produto.Focus()
        End If
    End Sub

    Private Sub lkb_CME_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_CME.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_CME.Text) Then
            Codigo_Pesquisado = CLng(txt_CME.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CME))
        ' Same flow as the product link: seed the code, save the error, open frm_CME modally, then
        ' restore the error or validate again.
        CentraMDIFilho_Modal(frm_CME)

        If txt_CME.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_CME.Text) Then
            Dim Cancel As New CancelEventArgs
            txt_CME_Validating(Me, Cancel)
            txt_CME.Focus()
        End If
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        ' Reset to 0 so that non-numeric lot text does not pass a previous code on to frm_Lotes.
        Codigo_Pesquisado = 0
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Lote.Text) Then
            Codigo_Pesquisado = CLng(txt_Lote.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))
        CentraMDIFilho_Modal(frm_Lotes)

        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Lote.Text) Then
            Dim Cancel As New CancelEventArgs
            txt_Lote_Validating(Me, Cancel)
            txt_Lote.Focus()
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' When the modifier is exactly Ctrl, the prompt is skipped. Enter with any other modifier
        ' state asks whether to save the item.
        If (e.Modifiers <> Keys.Control) Then
            If e.KeyCode = Keys.Enter Then
                ' DefaultButton2 makes No the default answer, so a repeated Enter does not save.
                ' Gravar(0) runs only after an explicit Yes.
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                End If
            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search opens only when lbl_ID holds a numeric id.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name


            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If
    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub

    ''' <summary>
    ''' Converts the unit value in foreign currency as txt_VlUnitario = value × Vl_Ultima_Cotacao;
    ''' for example, 10 at a quote of 5.2 gives 52.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text leaves txt_VlUnitario unchanged, but Formata_Campos still runs
            ' afterwards.
            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(Vl_Ultima_Cotacao)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Unidade_Conversao_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.GotFocus
        ComFocus(Me, txt_Unidade_Conversao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_Conversao_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.LostFocus
        SemFocus(Me, txt_Unidade_Conversao, 1)
    End Sub

    Private Sub txt_Unidade_Conversao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Conversao.KeyDown
        Try
            ' The search key opens the unit search, which also reruns Conversao_Unidade.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Unidade_Conversao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Unidade_Conversao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Conversao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty text is allowed. It clears the error and reruns Conversao_Unidade. A unit found in the
    ''' database also triggers Conversao_Unidade after its label is filled.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Unidade_Conversao.Validating
        Try
            If Trim(txt_Unidade_Conversao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
                Conversao_Unidade()
                Exit Sub
            End If

            If txt_Unidade_Conversao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Unidade_Conversao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset
                Dim WSQL As String

                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    WSQL = "SELECT NR_FATOR_CONVERSAO, " &
                           "DS_UNIDADE " &
                           "FROM DBO.TBL_MATERIAIS_UNIDADE " &
                           "WHERE CD_UNIDADE = " & txt_Unidade_Conversao.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, WSQL)

                    WSQL = String.Empty

                    ' An unknown unit code cancels the focus change, and Conversao_Unidade is not
                    ' called.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
                        Conversao_Unidade()
                    End If

                    .Close()
                End With
                Rst_Pesquisa = Nothing
            Else
                ' Non-numeric text zeroes the conversion factor and both converted labels
                ' directly, without calling Conversao_Unidade.
                Nr_Fator_Conversao = 0
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_Unidade_Conversao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Unidade_Conversao_Click(sender As Object, e As EventArgs) Handles btn_Unidade_Conversao.Click
        Try
            ' The "_Unidade" suffix on frm_Nome and the "frm_Materiais_Unidade" argument are
            ' passed to the generic three-column search. Conversao_Unidade runs once the call
            ' returns.
            frm_Nome = Me.Name & "_Unidade"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
            Call Conversao_Unidade()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrMargem_ST_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_ST.GotFocus
        ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária.", 0)
    End Sub

    Private Sub txt_PrMargem_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrMargem_ST_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_ST.LostFocus
        SemFocus(Me, txt_PrMargem_ST, 1)
    End Sub

    Private Sub txt_PrMargem_ST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating
        Try
            ' Text equal to txt_DescCampo leaves the field untouched. Any other text is only
            ' reformatted, with no range check on the margin.
            If txt_PrMargem_ST.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The txt_VlOutras_Despesas handlers are bound through Handles to txt_Vl_Despesas_Acessorias,
    ''' not to a control with their own name.
    ''' </summary>
    Private Sub txt_VlOutras_Despesas_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_Despesas_Acessorias.GotFocus
        ComFocus(Me, txt_Vl_Despesas_Acessorias, "Valor de Outras Despesas.", 0)
    End Sub

    Private Sub txt_VlOutras_Despesas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vl_Despesas_Acessorias.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_Despesas_LostFocus(sender As Object, e As EventArgs) Handles txt_Vl_Despesas_Acessorias.LostFocus
        SemFocus(Me, txt_Vl_Despesas_Acessorias, 1)
    End Sub

    Private Sub txt_VlOutras_Despesas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Despesas_Acessorias.Validating
        Try
            ' Like the margin field, this value is only reformatted. Nothing here checks it
            ' against the item total.
            If txt_Vl_Despesas_Acessorias.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrReducaoST_GotFocus(sender As Object, e As EventArgs) Handles txt_PrReducaoST.GotFocus
        ' Shows the hint for the reduction percentage of the ICMS ST calculation base. Its
        ' KeyPress handler filters characters through NumerosD, like the other decimal fields.
        ComFocus(Me, txt_PrReducaoST, "Percentual de Redução da Base de Calculo do ICMS ST.", 0)
    End Sub

    Private Sub txt_PrReducaoST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrReducaoST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducaoST_LostFocus(sender As Object, e As EventArgs) Handles txt_PrReducaoST.LostFocus
        SemFocus(Me, txt_PrReducaoST, 1)
    End Sub

End Class
