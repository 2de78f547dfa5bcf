' Handles the events of a form for transfer requests between a source and a destination branch:
' the closing prompt, status lookup, quantity entry, product lookup with lot control, removing
' items from the grid and renumbering imported items. Field handlers write shared form state
' (lbl_Cod, X_Unidade_Inteira, EmpresaUtilizaControleLote, Codigo_Pesquisado, Linha_Atual) that
' other members of the class, such as Gravar, Gravar_Itens, Localizar_Itens and
' Carrega_Grid_Itens, then read. The header must be saved before items are added: product
' validation and Enter on the observations field call Gravar(0) while lbl_Cod holds no number, and
' stop if it still holds none afterwards. Most handlers pass exceptions to Trata_Erros with the
' handler's name. Database reads use ADODB recordsets on the shared connection CnBanco.
Imports ADODB
Imports dalroLor.Views.Cadastros
Imports Mivorio.Empresarial.Negocios.Services.Shared
Imports Mivorio.Empresarial.Repositorio.Interfaces.Cadastros
Imports Mivorio.Empresarial.Repositorio.Interfaces.Faturamento
Imports Mivorio.Empresarial.Repositorio.Interfaces.Geral

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Cliques..."

#Region "Sair"
    ''' <summary>
    ''' Turns the exit button into a keystroke: the key text that Busca_Descricao_Tecla returns for
    ''' Cd_Sair is wrapped in braces, which is the SendKeys syntax for a named key, so the click
    ''' goes through the same keyboard path as pressing that key.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

#Region "Home..."
#End Region

#Region "Detalhamentos..."
    ''' <summary>
    ''' When the form was opened with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded through Localizar and focus is left alone. In every
    ''' other case focus goes to the destination branch field, but only if that field is enabled.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            If txt_Filial_Destino.Enabled = True Then
                Call txt_Filial_Destino.Focus()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users whose X_Alterar permission is True get the unsaved-record prompt, and only while
    ''' btn_Editar is disabled, which the form treats as editing in progress. Cancel keeps the form
    ''' open, Yes saves with Gravar(0), and No clears the main form's ErrorProvider and disposes
    ''' this form when the MDI parent itself is closing.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Runs after Yes or No, but not after Cancel, which has already exited. The close
                ' is cancelled whenever Verifica_ErrorProvider returns True for this form and the
                ' shared ErrorProvider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Observações Gerais..."
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    ''' <summary>
    ''' Control combinations pass through untouched. Enter is suppressed so that it adds no line
    ''' break to the observations. A record with no numeric code is saved first, and the handler
    ''' stops if saving still leaves no code. An existing record in edit mode is saved only after
    ''' the user confirms, and only with X_ALTERAR permission. Controla_Botoes(3) then runs after
    ''' either path.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

                Call Controla_Botoes(3)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
#End Region

#Region "Status..."
    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub
    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub
    ''' <summary>
    ''' The typed character's code goes through Numeros, and whatever that returns replaces the key
    ''' the user pressed.
    ''' </summary>
    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Numeric text is looked up in TBL_STATUS. No match flags the field, and a match shows the
    ''' description and clears the flag. Non-numeric text, including an empty box, clears both the
    ''' label and the flag, so a blank status is never reported as an error here.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."

                ' Lets the status bar text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim Txt_SQL As String = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Txt_SQL)

                Txt_SQL = String.Empty

                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Status.Text = Rst("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If

                Call Rst.Close()
                Rst = Nothing
            Else
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Quantidade..."
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub
    ''' <summary>
    ''' While the lot field is both enabled and visible, Enter does nothing here and no item is
    ''' saved from the quantity field. Otherwise the fields are formatted and the item is saved
    ''' through Gravar_Itens(0, False) only after the user confirms.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown

        If e.KeyCode = Keys.Enter Then
            If txt_Lote.Enabled = True AndAlso txt_Lote.Visible = True Then
                Exit Sub
            End If

            Call Formata_Campos()

            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar_Itens(0, False)
            End If
        End If

    End Sub
    ''' <summary>
    ''' With no numeric product code the key is marked as handled and discarded, but the character
    ''' filter below still runs. X_Unidade_Inteira, set during product lookup, chooses the filter:
    ''' decimal units use NumerosD, which also receives the active control's current text, and whole
    ''' units use Numeros.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub
    ''' <summary>
    ''' Text equal to txt_DescCampo is skipped. The error flag is cleared only for a positive
    ''' quantity, so zero or a negative value leaves any earlier flag in place. Non-numeric text
    ''' makes CDbl throw, and Trata_Erros handles it.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Produtos..."
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The key stored in Cd_Campo_Pesq opens the same product search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' The character goes through Letras with True, and its result replaces the typed key.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Both branch codes must be numeric before a product can be looked up. The first one missing
    ''' is flagged and the handler stops. Next the header is saved if it has no code yet, because
    ''' items need lbl_Cod. Only after that are the txt_DescCampo text and an empty product handled.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Not IsNumeric(txt_Filial_Destino.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Destino, "Código da Filial Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            End If

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If txt_Produto.Text.Trim.Equals("") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."

            Application.DoEvents()

            ' Keeps active materials that are open to the current branch: CD_FILIAL_MATERIAL is
            ' null, equals the branch, or lists it in a semicolon list. For branch 3, "3" matches
            ' exactly, "1;3" matches '%;3', "3;5" matches '3;%' and "1;3;5" matches '%;3;%'. Items
            ' with CD_TIPO_ITEM '07' are excluded unless X_Exibir_Produto_Uso_Consumo is True.
            Dim sqlQueryMateriais As String = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI, VL_MINIMO_VENDA, VL_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CONTROLE_ESTOQUE_LOTE FROM DBO.SEL_MATERIAIS WHERE (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%') {3}", Codigo_Filial, Codigo_Filial, Codigo_Filial, IIf(X_Exibir_Produto_Uso_Consumo = True, "", " AND (CD_TIPO_ITEM <> '07')"))

            Dim rstMateriais As Recordset = Nothing
            ' When no product comes back, the field is flagged and validation is cancelled, so
            ' focus stays on the field. Non-numeric text is wiped. rstMateriais stays Nothing, so
            ' the block that fills the fields is skipped.
            Try
                rstMateriais = ObterProduto(sqlQueryMateriais, Me.txt_Produto.Text, True, False)
            Catch ex As ProdutoNaoRetornadoException
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                If Not IsNumeric(Me.txt_Produto.Text) Then Me.txt_Produto.Text = ""
            End Try

            If Not IsNothing(rstMateriais) Then

                With rstMateriais
                    ' Records whether the chosen material uses lot stock control, taken from its
                    ' X_CONTROLE_ESTOQUE_LOTE flag.
                    If .Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True Then
                        EmpresaUtilizaControleLote = True
                    Else
                        EmpresaUtilizaControleLote = False
                    End If
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    ' The second sale price is appended to the description with seven decimals, so
                    ' 12.5 shows as 12.5000000. The separators follow the current culture.
                    lbl_Produto.Text = lbl_Produto.Text & "  Vl. Venda Dois: " & Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                    ' Decides which character filter the quantity field uses from now on.
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    Call Formata_Campos()
                    ' Lot state is rebuilt only after the product fields are filled and formatted.
                    ValidarLote(sender)

                    Call .Close()

                    rstMateriais = Nothing
                End With

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lot enablement is applied twice: first with the typed product text, then with the code that
    ''' VerificarCodigoBarras returns for it. The lot fields are cleared in between. The lot field
    ''' and button are enabled only when the material uses lot control and the company and branch
    ''' configuration turns on lot management. There is no Try here, so exceptions go to the calling
    ''' handler.
    ''' </summary>
    Private Sub ValidarLote(sender As Object)

        _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, label_Lote, Me.txt_Lote, Me.lbl_Lote, btn_Lote, False)
        txt_Lote.Text = ""
        lbl_Lote.Text = ""
        ' The second ValidarHabilitacaoLoteMaterial call and the UsaControleLote check both use
        ' this code, not the raw text.
        Dim codigo As Integer = VerificarCodigoBarras(Me.txt_Produto.Text)
        Dim solicitacaoMovimentaLote As Boolean = _faturamentoRepositorio.ObterConfiguracao(CInt(Codigo_Empresa), CInt(Codigo_Filial)).UtilizaGerenciamentoLotes
        _loteServico.ValidarHabilitacaoLoteMaterial(CStr(codigo), label_Lote, Me.txt_Lote, Me.lbl_Lote, btn_Lote, False)

        If _loteServico.UsaControleLote(codigo) AndAlso solicitacaoMovimentaLote Then
            Me.txt_Lote.Enabled = True
            Me.btn_Lote.Enabled = True
            ' CInt on the product and code fields throws when either is not numeric, and the
            ' exception goes to the caller's Catch.
            Dim codigoLote As Integer = _loteServico.ObterIndicacaoCodigoLote(CInt(txt_Produto.Text), CInt(Me.txt_Codigo.Text), Nothing, False)
            ' A positive suggested lot is shown, and zero or less leaves the field empty.
            txt_Lote.Text = If(codigoLote > 0, codigoLote, "")

            ' Runs the lot validation directly with a fresh CancelEventArgs, so a cancel it sets
            ' has no effect on focus.
            txt_Lote_Validating(sender, New System.ComponentModel.CancelEventArgs)

        Else
            Me.txt_Lote.Enabled = False
            Me.btn_Lote.Enabled = False
            ' Clears any lot error left from a product that used lots before.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before Centra_Pesquisa opens the material search. When
    ''' the search returns, the unit type and lot state are recomputed from whatever text is in
    ''' txt_Produto at that point.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            ValidarLote(sender)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Historia..."
    ''' <summary>
    ''' The scroll position is captured before reloading, so the grid can return to the same view.
    ''' The CD_ITEM of the clicked row goes into Codigo_Pesquisado and its material into
    ''' txt_Produto, which is where Localizar_Itens expects them. Afterwards the same row is
    ''' selected again, using Linha_Atual.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            Dim Lin_atu As Integer = dgv_Detalhamento.FirstDisplayedScrollingRowIndex
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar_Itens()

            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = Lin_atu

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Removal works only while editing, with btn_Editar disabled, and only from the
    ''' BTN_EXCLUIR_PRODUTO column. Clicks on other columns exit before anything is reloaded.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            If btn_Editar.Enabled = True Then Exit Sub

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_PRODUTO" Then

                ' Status 2 or 3 also requires the X_EXCLUIR permission. Other statuses skip this
                ' check.
                If ed_Status.Text = "2" Or ed_Status.Text = "3" Then
                    If TbPermissoes("X_EXCLUIR").Value = False Then
                        MsgBox("Usuário sem Permissão para Excluir Dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If

                ' Only materials whose X_SERVICO value converts to False are confirmed and
                ' deleted. For service materials the flow goes straight to Atualiza_Item and the
                ' reloads.
                If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value, "", "")) Then

                    ' The prompt shows the value in column index 2 of the current row.
                    If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Solicitação."
                    Application.DoEvents()

                    With CnBanco
                        .Execute("DELETE FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
                    End With
                End If

                ' Moves the remembered row back by one after a removal, before Atualiza_Item runs.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
            Else
                Exit Sub
            End If

            ' Reloads the grid and the totals, then resets the item entry fields through
            ' Novo_Itens(2).
            Call Carrega_Grid_Itens()
            Call Carrega_Totais_NF()
            Call Novo_Itens(2)

            If txt_Produto.Enabled Then
                Call txt_Produto.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the current user's rows in TMP_IMPORTAR_LANCAMENTOS consecutive CD_ITEM numbers
    ''' starting at 1, in the order the query returns them. For example, rows with CD_ID 40, 41 and
    ''' 45 get CD_ITEM 1, 2 and 3. The recordset is static and read-only, so each update goes
    ''' through a separate Execute on CnBanco while the loop keeps reading its own snapshot.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."

            Application.DoEvents()

            Dim Rst As New Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
            End With
            Dim Txt_SQL As String

            Txt_SQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

            Rst.Open(Txt_SQL, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

            ' Clears the searched code shared with the other handlers.
            Codigo_Pesquisado = 0

            Txt_SQL = String.Empty

            If Rst.RecordCount > 0 Then
                Call Rst.MoveFirst()

                Dim i As Long = 1

                While Not Rst.EOF
                    With CnBanco
                        .Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & i & " WHERE CD_ID = " & Rst("CD_ID").Value)
                    End With

                    i = i + 1

                    Call Rst.MoveNext()
                End While
            End If

            Call Rst.Close()

            Rst = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Histórico de Alteracoes..."
    ''' <summary>
    ''' The change history opens only for a saved record, that is, one with a numeric lbl_Cod.
    ''' frm_Nome is set to this form's name first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

#End Region

#Region "Código..."
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Only the result of Numeros reaches the code field, so the typed key is replaced by that
        ' value.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
#End Region

End Class
