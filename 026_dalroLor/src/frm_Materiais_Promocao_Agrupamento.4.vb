' Event handlers for a promotion-grouping form. The All, None and Clear buttons set X_GERAR to 1
' or 0 on the current user's rows in TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO, or delete those rows, and
' then reload the grid through Carrega_Grid. The payment method, price table and promotion code
' fields are checked in their Validating events by a database lookup through an ADODB client-side
' recordset. A match fills the description label. A miss sets an ErrorProvider message and cancels
' validation. Lookup buttons, and the Cd_Campo_Pesq key, store a caller name in the shared
' frm_Nome and then open a search form through Centra_Pesquisa. The two promotional value fields
' and txt_PrDesconto work as alternatives: a positive value in one resets the others to zero.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Materiais_Promocao_Agrupamento
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"

    ''' <summary>
    ''' frm_Nome is set right before Centra_Pesquisa opens the materials search. The payment lookup
    ''' appends "_FrPagto" to the same value, so this shared variable is how the lookups tell their
    ''' callers apart.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every temporary row owned by Codigo_Usuario with X_GERAR = 1, then refreshes the grid
    ''' so the checkboxes show the new state.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Dim Qt_Mat As Integer

        Try
            ' RowCount serves only as a guard, so an empty grid exits before any UPDATE runs. The
            ' UPDATE itself is filtered by user only, not by the rows the grid currently shows.
            Qt_Mat = dgv_Pesquisa.RowCount
            If Qt_Mat <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Cursor.Current = Cursors.WaitCursor
            ' DoEvents lets the status bar text and the wait cursor paint before Execute blocks
            ' the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Loading_Fim(False)
            Cursor.Current = Cursors.Default
            ' The grid is reloaded after the loading indicator closes, so it reads the rows just
            ' updated.
            Carrega_Grid()

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of btn_Todos_Click with X_GERAR = 0 and the same empty-grid guard. Unlike
    ''' btn_Todos_Click, it leaves the cursor unchanged.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Dim Qt_Mat As Integer

        Try
            Qt_Mat = dgv_Pesquisa.RowCount
            If Qt_Mat <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            Loading_Inicia(False)

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Loading_Fim(False)
            Carrega_Grid()

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the All and None buttons, this runs without a RowCount guard. It deletes all of this
    ''' user's temporary rows even when the grid is already empty.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_PROMOCAO_AGRUPAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Type_Cast receives the whole form after the delete and before the grid reload.
            Type_Cast(Me)
            Carrega_Grid()

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto"

    Private Sub txt_CodBarras_GotFocus(sender As Object, e As EventArgs) Handles txt_CodBarras.GotFocus
        ' The material code boxes pass 0 as the last ComFocus argument, while the lookup code
        ' boxes pass 1.
        ComFocus(Me, txt_CodBarras, "Código de Barras do Material.", 0)
    End Sub

    Private Sub txt_CodBarras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodBarras.KeyPress
        ' Each typed character is replaced by the character Letras returns for it, with False as
        ' its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodBarras_LostFocus(sender As Object, e As EventArgs) Handles txt_CodBarras.LostFocus
        SemFocus(Me, txt_CodBarras, 1)
    End Sub

    Private Sub txt_CodIdentificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.GotFocus
        ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.LostFocus
        SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub

#End Region

#Region "Tabela Preços"

    ''' <summary>
    ''' The Handles clause, not the method name, ties this to cmb_Tabela_Preco. Index 0 disables all
    ''' four price-table controls. Any other index enables them again, so the enabled state always
    ''' follows the current selection.
    ''' </summary>
    Private Sub cmb_ModeloEtiqueta_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Tabela_Preco.SelectedValueChanged
        If cmb_Tabela_Preco.SelectedIndex = 0 Then
            lab_Tabela_Preco.Enabled = False
            txt_Tabela_Preco.Enabled = False
            btn_Tabela_Preco.Enabled = False
            lbl_Tabela_Preco.Enabled = False

            Exit Sub
        End If

        lab_Tabela_Preco.Enabled = True
        txt_Tabela_Preco.Enabled = True
        btn_Tabela_Preco.Enabled = True
        lbl_Tabela_Preco.Enabled = True
    End Sub

#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' The key character is turned into its Int32 code, passed to Numeros, and the returned
        ' code replaces the keystroke. The same pattern filters every numeric field on this form.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same search as the button. The KeyEventArgs
            ' is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Text equal to txt_DescCampo skips validation entirely. Non-numeric text, including empty
    ''' text, clears the description and error and lets focus leave. Only numeric text reaches the
    ''' database lookup.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rs_Tabela As New ADODB.Recordset, Query As String

                rs_Tabela.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fetch the whole result, so RecordCount below
                ' holds the real row count rather than -1.
                rs_Tabela.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisFormaPagamento builds
                ' the SQL. Otherwise the query matches the code directly and accepts only rows
                ' with X_SOMENTE_VENDA = 1, so other payment methods count as not found.
                If validarFiliaisCarteiraPagamento Then
                    Query = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, True, False)
                Else
                    ' The code text is concatenated straight into the SQL. It has already passed
                    ' IsNumeric above.
                    Query = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Tabela, Query)
                Query = String.Empty

                Try
                    If rs_Tabela.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a known code is typed or the
                        ' text is made non-numeric.
                        e.Cancel = True
                    Else
                        ' Only the current (first) row's DS_FORMA_PAGAMENTO is read. An empty
                        ' message passed to Provider_Erro then clears any earlier error.
                        lbl_FrPagto.Text = rs_Tabela!DS_FORMA_PAGAMENTO.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                Finally
                    ' The Finally closes the recordset on both branches, including when reading
                    ' the field throws.
                    rs_Tabela.Close()
                    rs_Tabela = Nothing
                End Try
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix sets this lookup apart from the materials lookup, which stores
            ' the bare form name. It then opens the generic frm_PesqPadrao search with
            ' "frm_Forma_Pagamento".
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tabela Preco"

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            ' Same flow as txt_FrPagto_Validating: skip on txt_DescCampo, look up only numeric
            ' text, and clear the label otherwise.
            If txt_Tabela_Preco.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim rs_Tabela As New ADODB.Recordset, Query As String

                With rs_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only active price tables (X_ATIVO = 1) match. An inactive code gets the
                    ' "Nenhum Registro" error and blocks focus just like an unknown one.
                    Query = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Tabela, Query)
                    Query = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs_Tabela = Nothing
                End With
            Else
                lbl_Tabela_Preco.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            frm_Nome = Me.Name
            ' The dedicated price-table search is opened with an empty second argument, and
            ' frm_Nome holds the plain form name.
            Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Data"

    Private Sub txt_DtInicio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.GotFocus
        ' Both date boxes accept only characters passed by Numeros, so any separators must come
        ' from Format_Data or the box itself.
        ComFocus(Me, txt_DtInicio, "Data de Inínio a Promoção.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.LostFocus
        SemFocus(Me, txt_DtInicio, 1)
    End Sub

    Private Sub txt_DtInicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            ' Empty text shows the required-field error but does not set e.Cancel, so focus can
            ' still leave an empty start date.
            If txt_DtInicio.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Inínio a Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            ' Text made only of spaces exits here without any error message and without calling
            ' Format_Data.
            If Trim(txt_DtInicio.Text) = "" Then
                Exit Sub
            End If

            ' Format_Data receives both the box and its text. A False result cancels validation
            ' and keeps focus in the start date.
            If Format_Data(txt_DtInicio, txt_DtInicio.Text) = False Then
                e.Cancel = True
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFim_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFim.GotFocus
        ComFocus(Me, txt_DtFim, "Data do Fim a Promoção.", 0)
    End Sub

    Private Sub txt_DtFim_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFim.LostFocus
        SemFocus(Me, txt_DtFim, 1)
    End Sub

    Private Sub txt_DtFim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFim_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFim.Validating
        Try
            ' Same rules as the start date: an empty end date shows the error without cancelling,
            ' a blank one exits silently, and a Format_Data failure cancels.
            If txt_DtFim.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data do Fim da Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If
            If Trim(txt_DtFim.Text) = "" Then
                Exit Sub
            End If

            If Format_Data(txt_DtFim, txt_DtFim.Text) = False Then
                e.Cancel = True
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valor Promocao"

    Private Sub txt_VlPromocao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlPromocao.GotFocus
        ComFocus(Me, txt_VlPromocao, "Informa o Valor Promocional em %.", 0)
    End Sub

    Private Sub txt_VlPromocao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlPromocao.LostFocus
        SemFocus(Me, txt_VlPromocao, 1)
    End Sub

    Private Sub txt_VlPromocao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlPromocao.KeyPress
        ' A minus sign skips NumerosD and is always accepted. Other keys go through NumerosD along
        ' with the focused control's current text, which is this box while it has focus.
        If e.KeyChar <> "-" Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        End If
    End Sub

    Private Sub txt_VlPromocao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlPromocao.Validating
        Try
            If txt_VlPromocao.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos runs before CDbl reads the text. If the text cannot be converted,
            ' CDbl throws and Trata_Erros reports it instead of cancelling.
            Formata_Campos()

            ' Example: entering 10 here sets txt_VlPromocao_Gerar to "0", and txt_PrDesconto and
            ' Pr_Desconto to "0,00". Zero or a negative value leaves the other fields as they
            ' were.
            If CDbl(txt_VlPromocao.Text) > 0 Then
                ' Assigning the Integer 0 to Text stores the string "0". The second Formata_Campos
                ' call below then reformats the fields that were just reset.
                txt_VlPromocao_Gerar.Text = 0
                txt_PrDesconto.Text = "0,00"
                ' Pr_Desconto receives the box's "0,00" text, so the form-level value matches the
                ' displayed discount.
                Pr_Desconto = txt_PrDesconto.Text
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao, "", ErrorIconAlignment.MiddleLeft)

                Formata_Campos()
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlPromocao_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_VlPromocao_Gerar.GotFocus
        ComFocus(Me, txt_VlPromocao_Gerar, "Informa o Valor Promocional.", 0)
    End Sub

    Private Sub txt_VlPromocao_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_VlPromocao_Gerar.LostFocus
        SemFocus(Me, txt_VlPromocao_Gerar, 1)
    End Sub

    Private Sub txt_VlPromocao_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlPromocao_Gerar.KeyPress
        ' Same key filter as txt_VlPromocao: the minus sign passes through unchanged, and every
        ' other key is checked by NumerosD against the current text.
        If e.KeyChar <> "-" Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        End If
    End Sub

    Private Sub txt_VlPromocao_Gerar_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlPromocao_Gerar.Validating
        Try
            ' Mirror of txt_VlPromocao_Validating. A positive value here resets txt_VlPromocao to
            ' "0" and the discount to "0,00", so only one of the two promotional values stays
            ' non-zero after a positive entry.
            If txt_VlPromocao_Gerar.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            If CDbl(txt_VlPromocao_Gerar.Text) > 0 Then
                txt_VlPromocao.Text = 0
                txt_PrDesconto.Text = "0,00"
                Pr_Desconto = txt_PrDesconto.Text
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao_Gerar, "", ErrorIconAlignment.MiddleLeft)

                Formata_Campos()
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Percentual Máximo de Desconto"

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.GotFocus
        ComFocus(Me, txt_PrMaximoDesconto_Produto_Promocao, "Percentual Máximo de Desconto Produto Promoção.", 0)
    End Sub

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.KeyPress
        ' There is no minus-sign exception here, unlike the promotional value fields, so every key
        ' goes through NumerosD.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.LostFocus
        SemFocus(Me, txt_PrMaximoDesconto_Produto_Promocao, 1)
    End Sub

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.Validating
        ' Validation only reformats through Formata_Campos. There is no Try, so an exception from
        ' Formata_Campos is not caught in this handler.
        Formata_Campos()
    End Sub

#End Region

#Region "Promocao"

    Private Sub txt_Promocao_GotFocus(sender As Object, e As EventArgs) Handles txt_Promocao.GotFocus
        ComFocus(Me, txt_Promocao, "Código da Promoção.", 1)
    End Sub

    Private Sub txt_Promocao_LostFocus(sender As Object, e As EventArgs) Handles txt_Promocao.LostFocus
        SemFocus(Me, txt_Promocao, 1)
    End Sub

    Private Sub txt_Promocao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Promocao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' As with the other code boxes, the Cd_Campo_Pesq key is routed to the lookup button's
    ''' handler.
    ''' </summary>
    Private Sub txt_Promocao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Promocao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Promocao_Click(sender, e)
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Promocao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Promocao.Validating
        Try
            ' Non-numeric text clears lbl_Promocao and the error. Numeric text is looked up in
            ' TBL_MATERIAIS_PROMOCAO_NOME with no active-status filter.
            If txt_Promocao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Promocao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção."
                Application.DoEvents()

                Dim rs_Tabela As New ADODB.Recordset, Query As String = ""

                With rs_Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Query = "SELECT CD_NOME_PROMOCAO, DS_NOME_PROMOCAO, DT_VALIDADE FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME WHERE CD_NOME_PROMOCAO = " & txt_Promocao.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Tabela, Query)
                    Query = String.Empty

                    ' An unknown promotion code cancels validation. The date boxes keep whatever
                    ' they held before.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Promocao.Text = .Fields("DS_NOME_PROMOCAO").Value
                        ' DT_VALIDADE is copied only when IsDate accepts it. A null or non-date
                        ' value leaves the date box unchanged.
                        If IsDate(.Fields("DT_VALIDADE").Value) Then
                            txt_DtInicio.Text = .Fields("DT_VALIDADE").Value
                        End If
                        If IsDate(.Fields("DT_VALIDADE").Value) Then
                            ' Both date boxes receive the same DT_VALIDADE, so a found promotion
                            ' starts with a range that begins and ends on one day until the user
                            ' edits it. These assignments do not raise the date boxes' Validating
                            ' events.
                            txt_DtFim.Text = .Fields("DT_VALIDADE").Value
                        End If
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed inside the With block and the variable is released.
                    ' The With reference is not used after this point.
                    .Close()
                    rs_Tabela = Nothing
                End With
            Else
                lbl_Promocao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception

            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
