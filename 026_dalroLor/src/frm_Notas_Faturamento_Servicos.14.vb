' Event handlers for a service-invoice entry form: they filter keystrokes, show hints on focus and
' check typed codes against the database before focus can leave. The code fields for stock nature
' and cost center build a SQL query scoped to Codigo_Empresa and open it through Abrir_RecordSet.
' They then fill a description label and set or clear the ErrorProvider message on frm_Principal,
' and a failed lookup cancels the Validating event. The rate fields share one pattern: KeyPress
' filtering through NumerosD and a Formata_Campos call on Validating. Link labels open a register
' form modally and then rerun the matching validation, passing context through shared state such
' as frm_Nome, frm_Chamou, Codigo_Pesquisado and txt_Provider.
Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form
    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' The typed key is swapped for whatever Numeros returns for its code, so that helper alone
        ' decides which character reaches the box; the cost center field uses the same filter.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' Cd_Campo_Pesq is a shared key code; pressing it opens the same search the button
            ' does, and the KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Click(sender, e)
            End If
        Catch ex As Exception
            ' The handler name is appended to the message so the error report shows which event
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            ' When the box shows the txt_DescCampo placeholder, the lookup is skipped, so an
            ' untouched field raises no error and does not block focus.
            If txt_CME.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only numeric text is queried; anything else clears the label and shows the
            ' required-code message without setting e.Cancel, so focus may still leave.
            If IsNumeric(txt_CME.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim SQL As String
                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side ADO cursor makes RecordCount below report the real row count
                    ' instead of -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' A Codigo_Usuario of zero takes the branch at the end, which only checks
                    ' code, transaction 2 and company; any other user gets one of the three
                    ' stricter queries.
                    If Codigo_Usuario <> 0 Then
                        ' With Usa_Controle_Natureza_Estoque at 0 no access table is joined; the
                        ' nature must only be active, transaction 2, flagged for billing and owned
                        ' by the current company.
                        If Usa_Controle_Natureza_Estoque = 0 Then
                            SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        ElseIf IsNumeric(Cod_Grupo_Usuario) = True Then
                            SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                  "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                  "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") " & _
                                  "AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                  "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                  "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") " & _
                                  "AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                    Else
                        SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (CD_TRANSACAO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                    ' The handler name and the form name go to Abrir_RecordSet together with the
                    ' recordset and the query text.
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, SQL)
                    SQL = String.Empty
                    ' An empty result marks the field and sets e.Cancel, so focus stays in the box
                    ' until a code that passes the chosen query is typed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Every query variant above returns DS_CME, so the label can read that
                        ' column whichever branch built the SQL.
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        ' Tax rates are reloaded only after a successful lookup; a rejected code
                        ' leaves the previous rates in place.
                        Call Get_Aliquota_Impostos()
                    End If
                    .Close()
                    rst = Nothing
                End With
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the stock-nature search through Centra_Pesquisa and reloads the tax rates once it
    ''' returns.
    ''' </summary>
    Private Sub btn_CME_Click(sender As Object, e As System.EventArgs)
        Try
            ' frm_Nome is set to this form's name before the shared search form is opened.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
            ' Get_Aliquota_Impostos runs after the search returns, whether or not a nature was
            ' picked.
            Call Get_Aliquota_Impostos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' The top visible row is saved first so the grid's scroll position can be put back
                ' after Localizar reloads the record.
                iTopRow = .FirstDisplayedScrollingRowIndex
                ' An empty grid has no current row, so reading CD_ITEM below would fail; the
                ' handler stops here instead.
                If dgv_Detalhamento.RowCount <= 0 Then
                    Exit Sub
                End If
                ' Codigo_Pesquisado carries the clicked row's CD_ITEM into Localizar, which takes
                ' no arguments.
                Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
                ' The row index is kept so the same row can be scrolled to and reselected once
                ' Localizar finishes.
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
                .FirstDisplayedScrollingRowIndex = iTopRow
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Serviço.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        ' Only when Nr_Formato_Letras is 2 is the first letter capitalised; any other value leaves
        ' the text as typed.
        Select Case Nr_Formato_Letras
            Case 2
                If TypeName(txt_OBS) = "TextBox" Then
                    Select Case CType(txt_OBS, TextBox).PasswordChar
                        ' Text masked with # or * is left untouched so hidden input is never
                        ' altered.
                        Case "#"c, "*"c
                        Case Else
                            ' The first character is uppercased and the rest is kept, so "serviço
                            ' mensal" becomes "Serviço mensal"; empty text stays empty because
                            ' both Mid calls return "".
                            txt_OBS.Text = Mid(txt_OBS.Text.ToUpper(), 1, 1) & Mid(txt_OBS.Text, 2, Len(txt_OBS.Text))
                    End Select
                Else
                    txt_OBS.Text = Mid(txt_OBS.Text.ToUpper(), 1, 1) & Mid(txt_OBS.Text, 2, Len(txt_OBS.Text))
                End If
        End Select
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter pressed with Control alone held is ignored here; any other Enter, including
        ' Shift+Enter, asks whether to save.
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                ' Adding 4 and 256 to the Question style gives Yes/No buttons with No as the
                ' default, so a stray Enter on the dialog does not save.
                If MsgBox("Confirma Gravar o Serviço?", MsgBoxStyle.Question + 4 + 256, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The rate fields below share one pattern: a hint on focus, NumerosD filtering on KeyPress,
    ''' SemFocus on exit and Formata_Campos on Validating.
    ''' </summary>
    Private Sub txt_AliquotaISS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaISS.GotFocus
        Call ComFocus(Me, txt_AliquotaISS, "Aliquota de ISS.", 0)
    End Sub
    Private Sub txt_AliquotaISS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaISS.KeyPress
        ' NumerosD gets the active control's current text as well as the key, so its result can
        ' depend on what the box already holds; during KeyPress the active control is this box.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaISS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaISS.LostFocus
        Call SemFocus(Me, txt_AliquotaISS, 1)
    End Sub
    Private Sub txt_AliquotaISS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaISS.Validating
        Try
            ' The placeholder check keeps Formata_Campos from running while the field still shows
            ' its description text.
            If txt_AliquotaISS.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Any edited rate triggers Formata_Campos; the handler sets no e.Cancel, so focus
            ' always leaves.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AliquotaINSS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaINSS.GotFocus
        Call ComFocus(Me, txt_AliquotaINSS, "Aliquota de INSS.", 0)
    End Sub
    Private Sub txt_AliquotaINSS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaINSS.KeyPress
        ' Same NumerosD filtering as the ISS rate.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaINSS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaINSS.LostFocus
        Call SemFocus(Me, txt_AliquotaINSS, 1)
    End Sub
    Private Sub txt_AliquotaINSS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaINSS.Validating
        Try
            If txt_AliquotaINSS.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AliquotaIRRF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaIRRF.GotFocus
        Call ComFocus(Me, txt_AliquotaIRRF, "Aliquota de IRRF.", 0)
    End Sub
    Private Sub txt_AliquotaIRRF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaIRRF.KeyPress
        ' Same NumerosD filtering as the other rate fields.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaIRRF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaIRRF.LostFocus
        Call SemFocus(Me, txt_AliquotaIRRF, 1)
    End Sub
    Private Sub txt_AliquotaIRRF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIRRF.Validating
        Try
            If txt_AliquotaIRRF.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AliquotaCSLL_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaCSLL.GotFocus
        Call ComFocus(Me, txt_AliquotaCSLL, "Aliquota de CSLL.", 0)
    End Sub
    Private Sub txt_AliquotaCSLL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaCSLL.KeyPress
        ' Same NumerosD filtering as the other rate fields.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaCSLL_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaCSLL.LostFocus
        Call SemFocus(Me, txt_AliquotaCSLL, 1)
    End Sub
    Private Sub txt_AliquotaCSLL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaCSLL.Validating
        Try
            If txt_AliquotaCSLL.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub lkb_Servico_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Servico.LinkClicked
        ' frm_Nome and frm_Chamou are set before the register form opens; Codigo_Pesquisado is
        ' replaced only for numeric text, otherwise it keeps whatever value it already held.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Servico.Text) = True Then
            Codigo_Pesquisado = CLng(txt_Servico.Text)
        End If
        ' The current error text is saved so it can be put back if the field still shows the
        ' placeholder after the register closes.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Servico))
        Call CentraMDIFilho_Modal(frm_Servicos)
        If txt_Servico.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Servico.Text) = True Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            Call txt_Servico_Validating(Me, e1)
            txt_Servico.Focus()
        End If
    End Sub
    Private Sub lkb_CME_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_CME.LinkClicked
        ' Same register-and-recheck pattern as the service link, here for the stock nature field.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_CME.Text) = True Then
            Codigo_Pesquisado = CLng(txt_CME.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CME))
        Call CentraMDIFilho_Modal(frm_CME)
        If txt_CME.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_CME.Text) = True Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            ' Calling the nature validation directly also reloads tax rates when the code is
            ' found.
            Call txt_CME_Validating(Me, e1)
            txt_CME.Focus()
        End If
    End Sub
    Private Sub lkb_Vendedor_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        ' Same register-and-recheck pattern, here for the seller field.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Vendedor.Text) = True Then
            Codigo_Pesquisado = CLng(txt_Vendedor.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Vendedor))
        Call CentraMDIFilho_Modal(frm_Vendedor)
        If txt_Vendedor.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Vendedor.Text) = True Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            Call txt_Vendedor_Validating(Me, e1)
            txt_Vendedor.Focus()
        End If
    End Sub
    Private Sub txt_PrComissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub
    Private Sub txt_PrComissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrComissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, txt_PrComissao, 1)
    End Sub
    Private Sub txt_PrComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            If txt_PrComissao.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_ID holds a numeric value.
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub btn_Detalhamento_Comissoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_Comissoes.Click
        If IsNumeric(lbl_ID.Text) = True Then
            ' Commission details use the same numeric lbl_ID check before Centra_Detalhamento is
            ' called with 1.
            Call Centra_Detalhamento(frm_Notas_Faturamento_Servicos_Comissao, 1)
        End If
    End Sub
    ''' <summary>
    ''' The base-reduction percentage follows the same rate-field pattern as ISS, INSS, IRRF and
    ''' CSLL.
    ''' </summary>
    Private Sub txt_PrRed_ISS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ISS.GotFocus
        Call ComFocus(Me, txt_PrRed_ISS, "Percentual Redução Base ISS.", 0)
    End Sub
    Private Sub txt_PrRed_ISS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrRed_ISS.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrRed_ISS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ISS.LostFocus
        Call SemFocus(Me, txt_PrRed_ISS, 1)
    End Sub
    Private Sub txt_PrRed_ISS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ISS.Validating
        Try
            If txt_PrRed_ISS.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Formata_Campos runs after any edit of the reduction percentage, as for the other
            ' rate fields.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Centro_Custo_Venda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Venda.GotFocus
        Call ComFocus(Me, txt_Centro_Custo_Venda, "Código do Centro de Custos.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Venda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Venda.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Venda, 1)
    End Sub
    Private Sub txt_Centro_Custo_Venda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Venda.KeyPress
        ' The cost center code uses the same Numeros filter as the nature code.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Venda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Venda.KeyDown
        Try
            ' The search key opens the cost center search exactly as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Venda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Centro_Custo_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Venda.Validating
        Try
            If txt_Centro_Custo_Venda.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Unlike the nature field, non-numeric text here clears the label and any error
            ' without a message, so an empty cost center is accepted.
            If IsNumeric(txt_Centro_Custo_Venda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim SQL As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The lookup reads SEL_CUSTOS_CENTRO_CUSTOS by code and current company and
                    ' also returns X_TIPO_CONTA for the type check below.
                    SQL = "SELECT DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, SQL)
                    SQL = String.Empty
                    ' An unknown code marks the field and cancels validation, keeping focus in the
                    ' box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A center whose X_TIPO_CONTA is "S" is refused: both box and label are
                        ' cleared and e.Cancel is not set, so focus moves on with an empty field.
                        If .Fields("X_TIPO_CONTA").Value = "S" Then
                            ' Style 48 shows the exclamation icon.
                            MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", 48, My.Application.Info.Title)
                            lbl_Centro_Custo_Venda.Text = ""
                            txt_Centro_Custo_Venda.Text = ""
                            ' The recordset is closed here because Exit Sub skips the shared Close
                            ' below.
                            .Close()
                            rst = Nothing
                            Exit Sub
                        End If
                        ' Only a non-"S" center reaches this point, so the label shows a
                        ' description that can be selected.
                        lbl_Centro_Custo_Venda.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rst = Nothing
                End With
            Else
                lbl_Centro_Custo_Venda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' No tax rates are reloaded after this search, unlike the nature search.
    ''' </summary>
    Private Sub btn_Centro_Custo_Venda_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo_Venda.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Saida_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Saida.GotFocus
        ' The last ComFocus argument is 1 here, where the other GotFocus handlers in this file
        ' pass 0.
        Call ComFocus(Me, txt_Conta_Gerencial_Saida, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Saida_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Saida.LostFocus
        ' SemFocus gets 1, as for the other fields that leave focus.
        Call SemFocus(Me, txt_Conta_Gerencial_Saida, 1)
    End Sub
End Class
