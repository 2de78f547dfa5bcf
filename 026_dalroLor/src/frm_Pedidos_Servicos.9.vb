' Handles the editing fields and toolbar buttons of the service-order form: natureza and vendedor
' codes, unit price, quantity, total, tax rates and notes. Each text field gets its GotFocus,
' LostFocus and KeyPress handlers from the shared ComFocus, SemFocus and Numeros/NumerosD helpers,
' and the lookup fields check the typed code against the database in their Validating handler. A
' failed lookup sets an error mark and cancels validation, while a match fills the description
' label next to the field. The toolbar buttons only send the matching shortcut key, so clicks and
' keys go through the same handling.
Imports System.ComponentModel

Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

#Region "Impostos"

#End Region
#Region "CME"
    ''' <summary>
    ''' When the field gains focus without a numeric code, for example when it is empty,
    ''' Busca_Natureza is called before the user types anything.
    ''' </summary>
    Private Sub txt_CME_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME.GotFocus

        ComFocus(Me, txt_CME, "Código da Natureza.", 0)

        If Not IsNumeric(txt_CME.Text) Then
            Busca_Natureza()
        End If
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress

        ' Each typed character is replaced by what Numeros returns for its character code, so the
        ' field accepts only what that helper lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try
            ' When the field still holds the value in txt_DescCampo, validation is skipped and
            ' neither the label nor the error mark changes.
            If txt_CME.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) Then

                ' DoEvents lets the status bar show the wait message before the query blocks the
                ' UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSql As String

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so RecordCount below reports the real number of
                    ' rows once the recordset is open.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Three query shapes are chosen here. A user code of 0 gets a plain lookup
                    ' without the X_FATURAMENTO filter. Any other user gets the plain lookup with
                    ' X_FATURAMENTO = 1 when Usa_Controle_Natureza_Estoque is 0. Otherwise the
                    ' code must also appear in the access table, checked by group when
                    ' Cod_Grupo_Usuario is numeric and by user code when it is not. All shapes
                    ' keep CD_TRANSACAO = 2 and the current company.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Natureza_Estoque = 0 Then
                            sSql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1 AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' Example: with Cod_Grupo_Usuario "4" the natureza is accepted only if
                            ' group 4 has a row for it; with a non-numeric group the check falls
                            ' back to the user's own grants.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                sSql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                sSql = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If

                    Else
                        sSql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND CD_TRANSACAO = 2 AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    ' The method and form names are passed along with the query so Abrir_RecordSet
                    ' can identify where the call came from.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSql)
                    sSql = String.Empty

                    ' Setting e.Cancel keeps focus in the field until a natureza that passes every
                    ' filter of the chosen query is typed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        ' Tax rates are reloaded only after a natureza is found, so they always
                        ' follow the code that was last accepted.
                        Get_Aliquota_Impostos()
                    End If
                    .Close()
                    rs = Nothing
                End With

            Else
                ' For non-numeric text the label is cleared and an error mark is shown, but
                ' e.Cancel stays False, so focus may still leave the field.
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Botoes"

    ''' <summary>
    ''' Every toolbar button below follows this pattern: Busca_Descricao_Tecla gives the key name
    ''' for a command code, and the name is wrapped in braces as SendKeys expects for named keys.
    ''' The keystroke goes to the active window, so the form's own shortcut handling does the actual
    ''' work.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "Valor Unitario"
    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.GotFocus

        ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress

        ' NumerosD also receives the text already in the field, so its result can depend on what
        ' has been typed so far; during KeyPress the active control is this text box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown
        Try
            ' The price table search opens only when a numeric service code is present, since
            ' there is nothing to price without one.
            If Not IsNumeric(txt_Servico.Text) Then Exit Sub

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TabelaPreco_Click(sender, e)
            End If

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try
            If txt_VlUnitario.Text = txt_DescCampo Then Exit Sub

            ' Formata_Campos runs first so the values read below are already formatted.
            Formata_Campos()
            ' The credit authorization flag is cleared each time the price is validated, before
            ' the minimum price check runs.
            X_Autorizou_Credito = False

            ' The text is converted to a number for this comparison; a zero value leaves any
            ' existing error mark on the field.
            If txt_VlUnitario.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The price table code is copied from frm_Pedidos into the label just before
            ' Get_Valor_Minimo_Venda runs, and both labels are cleared right after it. If the
            ' order has no numeric table code, the label keeps whatever it held, which is empty
            ' after an earlier pass.
            If IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Pedidos.txt_Tabela_Preco.Text
            End If

            Get_Valor_Minimo_Venda()

            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "Quantidades e Valores"
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.GotFocus

        ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' X_Unidade_Inteira picks the filter: Numeros for units that take whole amounts, NumerosD
        ' (given the current text) for units that take fractional amounts.
        If X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Else
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' Only a quantity above zero clears the error mark; a zero quantity keeps whatever
            ' mark is already there.
            If txt_NrQuantidade.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These total-value handlers work on ed_VlTotal and follow the same focus, key filtering and
    ''' formatting steps as the other value fields.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As System.EventArgs)
        ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As System.EventArgs)
        SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try
            If ed_VlTotal.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' The search key opens the natureza search in the same way as clicking the search
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Vendedor Fatura"
    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        ' ** Código do Vendedor
        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try
            ' An empty code is reported as required without running a query, and focus is not held
            ' in the field.
            If txt_Vendedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' DS_FILIAIS_ACESSO is a semicolon-separated list of branches, and a null
                    ' value matches every branch. For branch 3, "3" matches by equality, "1;3;5"
                    ' matches '%;3;%', "3;7" matches '3;%' and "2;3" matches '%;3'. "13;4" matches
                    ' none of them, because each pattern needs a semicolon or the start or end of
                    ' the text next to the code.
                    sSql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND " _
                        & "(DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" _
                        & Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here until the code belongs to a vendedor visible
                        ' to the current branch.
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With

            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome records which form opened the search so the search screen can return its
            ' choice to this form.
            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' The top visible row is saved before the RowCount check and before Localizar, so the
            ' grid can be scrolled back to the same place afterwards.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The item code of the clicked row is stored in Codigo_Pesquisado, and Localizar loads
            ' that item into the editing fields.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            ' The selection is put back on the first cell of the same row index; if Localizar
            ' leaves fewer rows than that index, the error is caught below.
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Serviço.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the notes field is the last step of entry: it asks for confirmation, with No as
        ' the default button, and saves through Gravar(0) only on Yes.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Serviço?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        End If
    End Sub
    Private Sub txt_AliquotaISS_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaISS.GotFocus
        ComFocus(Me, txt_AliquotaISS, "Aliquota de ISS.", 0)
    End Sub
    Private Sub txt_AliquotaISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaISS.KeyPress
        ' The ISS, INSS and IRRF rate fields share the same handlers: decimal key filtering
        ' through NumerosD, focus handling through ComFocus and SemFocus, and formatting through
        ' Formata_Campos on validation.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaISS_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaISS.LostFocus
        SemFocus(Me, txt_AliquotaISS, 1)
    End Sub
    Private Sub txt_AliquotaISS_Validating(sender As Object, e As CancelEventArgs) Handles txt_AliquotaISS.Validating
        Try
            ' As with the other fields, a value equal to txt_DescCampo skips formatting.
            If txt_AliquotaISS.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AliquotaINSS_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaINSS.GotFocus
        ComFocus(Me, txt_AliquotaINSS, "Aliquota de INSS.", 0)
    End Sub
    Private Sub txt_AliquotaINSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaINSS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaINSS_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaINSS.LostFocus
        SemFocus(Me, txt_AliquotaINSS, 1)
    End Sub
    Private Sub txt_AliquotaINSS_Validating(sender As Object, e As CancelEventArgs) Handles txt_AliquotaINSS.Validating
        Try
            If txt_AliquotaINSS.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_AliquotaIRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaIRRF.GotFocus
        ComFocus(Me, txt_AliquotaIRRF, "Aliquota de IRRF.", 0)
    End Sub
    Private Sub txt_AliquotaIRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaIRRF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_AliquotaIRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaIRRF.LostFocus
        SemFocus(Me, txt_AliquotaIRRF, 1)
    End Sub
End Class
