' Handles product entry and the numeric item fields of a purchase order. The product box looks up
' an active material by internal code, bar code or identification code, limited to the current
' branch, and fills description, unit, unit cost, IPI, ICMS reduction, ST margin and Funrural
' rate. Once a product is known, ICMS rate, last purchase value, the whole-unit flag and the
' recent-purchases grid are refreshed in that order, and the whole-unit flag then decides how the
' quantity box filters keys. When X_Gravar_Item_Pesquisa is set, product choice goes through
' frm_PesqMateriais_Gravar_Ordem_Compra_Itens and the item grid is reloaded. Toolbar buttons
' replay the form's shortcut keys, and the numeric boxes share focus helpers, keystroke filters
' and Validating handlers that recompute through Formata_Campos.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    '##############################################################################################################################################################################
    '''' ***** Definições de variáveis internas
    '##############################################################################################################################################################################

    Private Function Sql_Numero(valor As String) As String
        ' Parses with the current culture through CDec, then writes the number with a dot decimal,
        ' so SQL always gets an invariant literal; under a comma-decimal culture "12,5" becomes
        ' "12.5". Text that is empty or not a number makes CDec throw, and callers rely on their
        ' Try/Catch for that case.
        Return CDec(valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Wraps text as a SQL string literal, doubling each single quote so it stays inside the
    ''' literal: O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function Sql_Texto(valor As String) As String
        Return "'" & valor.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Resolves what was typed in the product box into one material row and fills the item fields
    ''' from it. Numeric input in normal mode is searched directly; any other non-empty input opens
    ''' a search form. On a direct search with no match, e.Cancel keeps focus in the box.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        ' Declared outside the Try so the Catch can still close it if a query or a field read
        ' fails.
        Dim RsBusca As ADODB.Recordset = Nothing

        Try

            ' Empty product code is flagged and the method exits here, before any query is built.
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is not treated as a code, so no lookup or error runs for
            ' it.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            ' Only numeric input in normal mode reaches the direct lookup; Sql_Numero below
            ' depends on this IsNumeric check to avoid throwing.
            If IsNumeric(txt_Produto.Text) AndAlso Not X_Gravar_Item_Pesquisa Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                ' Lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()

                RsBusca = New ADODB.Recordset
                Dim sSQL As String

                With RsBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives a real RecordCount, which the zero checks below
                    ' depend on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' One value is tried as internal code, bar code and identification code at
                    ' once, and only active materials are returned. The branch test turns the
                    ' stored list into ";list;" with spaces removed and looks for ";branch;". For
                    ' a stored "1; 3;5", ";1;3;5;" matches branch 3 but not branch 13. A null or
                    ' empty list matches every branch.
                    sSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI, AL_ICMS_DENTRO_UF, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_PERCENTUAL_RED_ICMS, VL_CUSTO_REPOSICAO FROM DBO.SEL_MATERIAIS WHERE " &
                           "(CD_MATERIAL = " & Sql_Numero(txt_Produto.Text) & " OR CD_CODBARRA = " & Sql_Texto(txt_Produto.Text) & " OR CD_IDENTIFICACAO = " & Sql_Texto(txt_Produto.Text) & ") AND " &
                           "(X_ATIVO = 1) AND " &
                           "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsBusca, sSQL)
                    sSQL = String.Empty

                    ' Second pass only when the flag is on and the first query found nothing. The
                    ' recordset is closed first so it can be reopened with the wider query.
                    If X_Pesquisa_Cod_Identificacao_Vinculado AndAlso .RecordCount = 0 Then
                        If .State = ObjectStateEnum.adStateOpen Then
                            .Close()
                        End If

                        ' Same query, but the text from Get_Materiais_Codigo_Identificacao is
                        ' appended inside the parenthesized OR group, so it has to be a fragment
                        ' that continues that condition.
                        sSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI, AL_ICMS_DENTRO_UF, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_PERCENTUAL_RED_ICMS, VL_CUSTO_REPOSICAO FROM DBO.SEL_MATERIAIS WHERE " &
                               "(CD_MATERIAL = " & Sql_Numero(txt_Produto.Text) & " OR CD_CODBARRA = " & Sql_Texto(txt_Produto.Text) & " OR CD_IDENTIFICACAO = " & Sql_Texto(txt_Produto.Text) & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND " &
                               "(X_ATIVO = 1) AND " &
                               "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsBusca, sSQL)
                        sSQL = String.Empty
                    End If

                    ' Zero rows after one or both passes means an unknown code; cancelling the
                    ' Validating event holds focus on the product box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = RsBusca.Fields("DS_MATERIAL").Value
                        lbl_Unidade.Text = RsBusca.Fields("DS_ABREVIATURA").Value
                        ' The typed bar code or identification code is replaced by CD_MATERIAL.
                        ' Every later lookup in this branch then uses the internal code, including
                        ' the Funrural query and the helper calls.
                        txt_Produto.Text = RsBusca.Fields("CD_MATERIAL").Value
                        txt_VlUnitario.Text = RsBusca.Fields("VL_CUSTO_REPOSICAO").Value
                        txt_AliquotaIPI.Text = RsBusca.Fields("AL_IPI").Value
                        txt_PrReducao.Text = RsBusca.Fields("NR_PERCENTUAL_RED_ICMS").Value
                        txt_PrMargem_ST.Text = RsBusca.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        ' With ed_Item filled, the Funrural rate comes straight from the material.
                        If ed_Item.Text <> "" Then
                            txt_AliquotaFunrural.Text = CStr(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT AL_FUNRURAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", Sql_Numero(txt_Produto.Text))))
                        Else
                            ' Otherwise the rate follows the supplier: an unformatted document
                            ' longer than 11 digits (a CNPJ, 14 digits, against an 11-digit CPF)
                            ' takes the company's legal-entity rate, else the individual rate. The
                            ' cross join pairs the one supplier row with the one company tax row.
                            Dim AliquotaFunrural As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT CASE WHEN LEN(E.NR_CPFCNPJ_SEM_FORMATO) > 11 THEN I.AL_FUNRURAL_PJ ELSE I.AL_FUNRURAL END AS AL_FUNRURAL FROM TBL_ENTIDADES E CROSS JOIN TBL_IMPOSTOS I WHERE E.CD_ENTIDADE = {0} AND I.CD_EMPRESA = {1};", Sql_Numero(ed_Fornecedor.Text), Codigo_Empresa))
                            ' A zero supplier-based rate falls back to the material's own Funrural
                            ' rate.
                            If AliquotaFunrural = 0 Then
                                AliquotaFunrural = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT AL_FUNRURAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", Sql_Numero(txt_Produto.Text)))
                            End If
                            txt_AliquotaFunrural.Text = CStr(AliquotaFunrural)
                        End If

                        ' These calls come after the fields are filled, so they see the canonical
                        ' code written back into txt_Produto.
                        Call Get_Aliquota_ICMS()

                        Call Get_Valor_Ultima_Compra()

                        ' Sets the flag that txt_NrQuantidade_KeyPress reads to choose between
                        ' whole-number and decimal key filtering.
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        Call Carrega_Grid_Ultimas_Compras(txt_Produto.Text)
                    End If

                    ' Closed on the success path here; the Catch below closes it through
                    ' Fechar_Recordset when an error interrupts the flow.
                    .Close()
                    RsBusca = Nothing
                End With

            ElseIf txt_Produto.Text <> "" Then

                ' Puts this form's name into the shared frm_Nome before a search window opens.
                frm_Nome = Me.Name

                If Not X_Gravar_Item_Pesquisa Then
                    ' Normal mode opens the plain material search; the code below checks what the
                    ' box holds once Centra_Pesquisa returns.
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                Else
                    ' Item-recording mode uses a dedicated search form. The product box is then
                    ' cleared and the item grid reloaded, and the method exits without running the
                    ' per-product refreshes.
                    Centra_Pesquisa(frm_PesqMateriais_Gravar_Ordem_Compra_Itens, "frm_Materiais", False, False)

                    If txt_Produto.Enabled = True Then
                        txt_Produto.Focus()
                    End If

                    txt_Produto.Text = ""
                    Carrega_Grid_Itens()
                    Exit Sub
                End If

                ' Non-numeric text still left after the search is treated as no product. The box
                ' and description are cleared, and the required-field error is shown.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A numeric code left by the search gets the same refresh sequence as a direct
                    ' lookup. The field-filling query does not run here.
                    Call Get_Aliquota_ICMS()

                    Call Get_Valor_Ultima_Compra()

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    Call Carrega_Grid_Ultimas_Compras(txt_Produto.Text)
                End If

            Else
                ' Clears the description and flags the product as required.
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Call Fechar_Recordset(RsBusca)
        End Try

    End Sub

    ''' <summary>
    ''' Button version of the product search. It follows the same two modes as the non-numeric
    ''' branch of txt_Produto_Validating, but without the direct lookup.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs)

        Try

            frm_Nome = Me.Name

            '##################################################################################################
            '----Caso a tela esteja como pesquisar e gravar Itens, desvia as rotinas para aqui --------------'
            If Not X_Gravar_Item_Pesquisa Then

                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            Else
                ' After the item-recording search, the product box is cleared and the item grid
                ' reloaded. The order totals are then recomputed by the stored procedure, using
                ' the order code shown on frm_Compras_Ordem_Compra; the procedure is called before
                ' the exit.
                Centra_Pesquisa(frm_PesqMateriais_Gravar_Ordem_Compra_Itens, "frm_Materiais", False, False)

                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

                txt_Produto.Text = ""
                Carrega_Grid_Itens()

                frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                Application.DoEvents()

                ' The order code is concatenated as the procedure argument, so lbl_Cod must
                ' already hold the current order's code.
                ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & frm_Compras_Ordem_Compra.lbl_Cod.Text)
                Exit Sub
            End If
            '---------Cod.Desviado--------------------------------

            Call Get_Aliquota_ICMS()

            Call Get_Valor_Ultima_Compra()

            ' Same whole-unit flag as in the Validating handler, set through an explicit If for
            ' true and false.
            If Get_Unidade_Inteira(txt_Produto.Text) Then
                X_Unidade_Inteira = True
            Else
                X_Unidade_Inteira = False
            End If

            Call Carrega_Grid_Ultimas_Compras(txt_Produto.Text)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button sends the key named by Busca_Descricao_Tecla for its command code. The
    ''' braces mark it as a named key for SendKeys, so a click runs the same key handling as the
    ''' shortcut. The key goes to whichever control has focus when it is processed.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '################################################################################################################
    '----Código do Item
    '================================================================================================================

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        ' ComFocus and SemFocus are called in pairs on enter and leave with the same control; the
        ' text and the 0 or 1 arguments are passed through to them unchanged.
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' NumerosD receives the key code and the focused control's current text, and the character
        ' it returns replaces the typed key. That lets it take the existing text, such as a
        ' decimal separator already present, into account.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            '-------------------------------------------------------------------------
            '# Validação dos Campos ##################################################
            '-------------------------------------------------------------------------
            If txt_VlUnitario.Text = txt_DescCampo Then Exit Sub

            ' A positive value clears the error icon; zero or less leaves any error already shown.
            ' Non-numeric text makes CDbl throw, and Trata_Erros reports it.
            If CDbl(txt_VlUnitario.Text) > 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

            ' The unit conversion runs before Formata_Campos, so the formatted totals use the
            ' converted values.
            Call Conversao_Unidade()

            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Without a numeric product code the key is marked handled, so nothing typed reaches the
        ' quantity box. The filter below still runs, but it cannot undo this.
        If IsNumeric(txt_Produto.Text) Then
        Else
            e.Handled = True
        End If

        ' Units flagged as whole go through Numeros, which is given no current text, instead of
        ' the decimal-aware NumerosD.
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            '-------------------------------------------------------------------------
            '# Validação dos Campos ##################################################
            '-------------------------------------------------------------------------
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            ' Same rule as the unit value: only a positive quantity clears the error, and then
            ' Conversao_Unidade and Formata_Campos recompute in that order.
            If CDbl(txt_NrQuantidade.Text) > 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)

            Call Conversao_Unidade()

            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '----Processos do Campo Valor Total---------------------------------------------------------------------------------------------------------------------------
    '------Dados------------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)
        ' These handlers act on ed_VlTotal, not on a txt_VlTotal control, and follow the same
        ' focus, key and validation pattern as the other numeric boxes.
        Call ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)

    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs)
        Call SemFocus(Me, ed_VlTotal, 1)

    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            '-------------------------------------------------------------------------
            '# Validação dos Campos ##################################################
            '-------------------------------------------------------------------------
            If ed_VlTotal.Text = txt_DescCampo Then Exit Sub

            ' The total runs only Formata_Campos, with no unit conversion and no positive check.
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_AliquotaICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS.GotFocus
        Call ComFocus(Me, txt_AliquotaICMS, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_AliquotaICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaICMS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS.LostFocus
        Call SemFocus(Me, txt_AliquotaICMS, 1)
    End Sub

    Private Sub txt_AliquotaICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaICMS.Validating
        Try
            '-------------------------------------------------------------------------
            '# Validação dos Campos ##################################################
            '-------------------------------------------------------------------------
            If txt_AliquotaICMS.Text = txt_DescCampo Then Exit Sub

            ' A changed ICMS or IPI rate needs only a reformat and recomputation, not a unit
            ' conversion.
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaIPI_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaIPI.GotFocus
        Call ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.", 0)
    End Sub

    Private Sub txt_AliquotaIPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaIPI_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaIPI.LostFocus
        Call SemFocus(Me, txt_AliquotaIPI, 1)
    End Sub

    Private Sub txt_AliquotaIPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating
        Try
            '-------------------------------------------------------------------------
            '# Validação dos Campos ##################################################
            '-------------------------------------------------------------------------
            If txt_AliquotaIPI.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            '-------------------------------------------------------------------------
            '##########################################################################
            '-------------------------------------------------------------------------

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            '# Atribuição de variáveis
            With dgv_Detalhamento
                ' Keeps the first visible row so the grid can scroll back to it after Localizar
                ' runs.
                iTopRow = .FirstDisplayedScrollingRowIndex

                If dgv_Detalhamento.RowCount > 0 Then
                    ' The CD_ITEM of the current row goes into Codigo_Pesquisado, and its index
                    ' into Linha_Atual. Localizar is then called to load that item.
                    Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                    '# Atribuição de variáveis
                    Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                    Call Localizar()
                    ' Restores the earlier scroll position and selects the first cell of the row
                    ' the user double-clicked.
                    .FirstDisplayedScrollingRowIndex = iTopRow
                    .Rows(Linha_Atual).Cells(0).Selected = True
                End If
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        ' Centre-of-cost codes accept only the characters Numeros returns, with no decimal
        ' handling.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the centre-of-cost search through
            ' btn_Centro_Custo_Click, passing the key event through as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
