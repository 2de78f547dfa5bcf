' Partial form code for quick order entry: it refreshes an order's exchange rate and lines, and
' validates the sale-order entity, stock nature, tax rates, delivery date and lot fields. Lookups
' read rows through ADODB recordsets on ConexaoBd.CnBanco, filled by Abrir_RecordSet. A missing
' match sets e.Cancel, so focus stays on the field. Validated values feed the form's other
' routines: Gravar creates the order when lbl_Cod is not numeric, Get_Impostos and Get_Venda_Ordem
' run after a nature is accepted, and Formata_Campos and AtualizarValorUnitarioSt run after tax
' fields change. Errors go to Trata_Erros with the handler name.
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the newest rate of the order's currency, writes it to the order header, then reprices
    ''' every order line. Each line's value is its foreign-currency value times that rate, and the
    ''' order is reloaded afterwards.
    ''' </summary>
    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Try

            ' A True result from Set_Registro_Bloqueado stops the handler before anything is read
            ' or written.
            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then Exit Sub

            ' Both the order code and the currency code are placed straight into SQL text, so both
            ' must be numeric before any query runs.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            Application.DoEvents()

            Dim TbMoeda As New ADODB.Recordset

            With TbMoeda
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Str_SQL As String

            ' Sorting by DT_COTACAO descending puts the newest rate on the first row, and only
            ' that row is read below.
            Str_SQL = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & txt_Moeda.Text & ") ORDER BY DT_COTACAO DESC"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMoeda, Str_SQL)

            Str_SQL = String.Empty

            If TbMoeda.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                Application.DoEvents()

                ' A zero or negative rate would reset all line values to zero or to negative
                ' amounts, so it is refused before the user is asked.
                If CDbl(TbMoeda.Fields("VL_COTACAO").Value) <= 0 Then
                    MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine &
                           "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TbMoeda.Close()
                    Exit Sub
                End If

                ' Answering No closes the recordset and leaves the order unchanged. The prompt
                ' shows the rate date as dd/MM/yyyy and the rate with four decimals.
                If MsgBox("Confirma Atualizar o Valor da Cotação do Pedido?" & vbNewLine &
                          "Data Última Cotação: " & Format(CDate(TbMoeda.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbNewLine &
                          "Valor Última Cotação: " & Format(CDbl(TbMoeda.Fields("VL_COTACAO").Value), "#,####0.0000"),
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then TbMoeda.Close() : Exit Sub

                ' The rate is copied into a variable here because TbMoeda is closed and reopened
                ' for the item query below, which discards the rate row.
                Dim VL_Cotacao_Pedido As String = TbMoeda.Fields("VL_COTACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Pedido."
                Application.DoEvents()

                ' Replace swaps a comma decimal separator for a dot so the number is a valid SQL
                ' literal. For example, a rate shown as 5,25 under a comma culture is sent as
                ' 5.25.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_COTACAO = " & Replace(CDbl(TbMoeda.Fields("VL_COTACAO").Value), ",", ".") & " WHERE CD_PEDIDO = " & lbl_Cod.Text)

                ' State 1 is the ADODB open state. The recordset must be closed before it is
                ' reopened with the item query.
                If TbMoeda.State = 1 Then TbMoeda.Close()

                Str_SQL = "SELECT CD_ITEM, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMoeda, Str_SQL)

                Str_SQL = String.Empty

                ' When the order has no lines, only the header rate was changed, and the success
                ' message still follows.
                If TbMoeda.RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Pedido."
                    Application.DoEvents()

                    While TbMoeda.EOF = False

                        ' Each line is updated separately with its CD_ITEM. The rate string is
                        ' converted to a number for the multiplication. With rate 5.25,
                        ' VL_UNITARIO_MOEDA 10 and VL_TOTAL_MOEDA 30, the line gets VL_UNITARIO
                        ' 52.5 and VL_TOTAL 157.5, both with dots.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET VL_UNITARIO = " & Replace(VL_Cotacao_Pedido * CDbl(TbMoeda.Fields("VL_UNITARIO_MOEDA").Value), ",", ".") & ", VL_TOTAL = " & Replace(VL_Cotacao_Pedido * CDbl(TbMoeda.Fields("VL_TOTAL_MOEDA").Value), ",", ".") & " WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & TbMoeda.Fields("CD_ITEM").Value & ")")

                        TbMoeda.MoveNext()
                    End While

                End If

            Else

                ' No rate exists for the currency, so nothing is written to the header or the
                ' lines.
                MsgBox("Nenhuma Cotação de Moeda Localizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                TbMoeda.Close()
                TbMoeda = Nothing

                Exit Sub
            End If

            TbMoeda.Close()
            TbMoeda = Nothing

            MsgBox("VALORES DA COTAÇÃO DO PEDIDO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Setting Codigo_Pesquisado before Localizar reloads this same order, so the screen
            ' shows the repriced values.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade_Venda_Ordem.GotFocus
        Call ComFocus(Me, txt_Entidade_Venda_Ordem, "Código da Entidade para Venda Ordem.", 0)
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade_Venda_Ordem.LostFocus
        Call SemFocus(Me, txt_Entidade_Venda_Ordem, 1)
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade_Venda_Ordem.KeyPress
        ' The character returned by Numeros replaces the typed key, which limits what reaches the
        ' code field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade_Venda_Ordem.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the client search, just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Venda_Ordem_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the sale-order entity code against client entities and shows its description, or
    ''' flags the field.
    ''' </summary>
    Private Sub txt_Entidade_Venda_Ordem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade_Venda_Ordem.Validating

        Try
            ' An empty field shows the required-field error but does not cancel, so focus can
            ' still leave the field.
            If txt_Entidade_Venda_Ordem.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' Text equal to txt_DescCampo skips the lookup.
                If txt_Entidade_Venda_Ordem.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade Venda Ordem."
                    Application.DoEvents()

                    Dim TbLocalizar As New ADODB.Recordset
                    Dim Str_SQL As String

                    With TbLocalizar
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' X_CLIENTE = 1 limits the match to entities marked as clients, so a
                    ' non-client code counts as not found.
                    Str_SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade_Venda_Ordem.Text & " AND X_CLIENTE = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocalizar, Str_SQL)

                    Str_SQL = String.Empty

                    If TbLocalizar.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus on the field until a valid client code or an
                        ' accepted value is entered.
                        e.Cancel = True
                    Else
                        lbl_Entidade_Venda_Ordem.Text = TbLocalizar.Fields("DS_ENTIDADE").Value
                        ' An empty message clears any error icon left by an earlier failed check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    TbLocalizar.Close()
                    TbLocalizar = Nothing
                Else
                    ' Non-numeric text clears the description and shows the error but does not
                    ' cancel validation.
                    lbl_Entidade_Venda_Ordem.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Venda_Ordem_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade_Venda_Ordem.Click
        Try
            ' The "_Venda_Ordem" suffix makes frm_Nome differ from the plain Me.Name set by
            ' btn_CME_Click, so the two lookups from this form carry different values.
            frm_Nome = Me.Name & "_Venda_Ordem"
            frm_PesqEntidades.Text = "Pesquisa Clientes"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS_Produto.GotFocus
        Call ComFocus(Me, txt_OBS_Produto, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS_Produto.LostFocus
        Call SemFocus(Me, txt_OBS_Produto, 1)
    End Sub

    Private Sub txt_OBS_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS_Produto.KeyDown
        ' Enter with Control held is ignored here. Plain Enter asks before saving, and the default
        ' button is No, so a stray Enter does not save.
        If e.Modifiers <> Keys.Control Then
            Select Case e.KeyCode
                Case Keys.Enter
                    If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                        ' produtoGravado is set before GravarItens is called, so the flag is
                        ' already True while the item is being saved.
                        produtoGravado = True
                        GravarItens()
                    End If
            End Select
        End If
    End Sub

    Private Sub txt_Aliquota_ICMS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Aliquota_ICMS.GotFocus
        Call ComFocus(Me, txt_Aliquota_ICMS, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_Aliquota_ICMS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Aliquota_ICMS.LostFocus
        Call SemFocus(Me, txt_Aliquota_ICMS, 1)
    End Sub

    ''' <summary>
    ''' A change in the ICMS rate first reloads the profit-margin index, then reformats the fields,
    ''' then recalculates the ST unit value. The ST step runs on values already prepared by the
    ''' first two calls.
    ''' </summary>
    Private Sub txt_Aliquota_ICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMS.Validating
        Try
            If txt_Aliquota_ICMS.Text = txt_DescCampo Then Exit Sub
            Get_Indice_Margem_Lucro()
            Formata_Campos()
            Call AtualizarValorUnitarioSt()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrReducao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducao.GotFocus
        Call ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)
    End Sub

    Private Sub txt_PrReducao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducao.LostFocus
        Call SemFocus(Me, txt_PrReducao, 1)
    End Sub

    ''' <summary>
    ''' A new base-reduction percentage changes the ICMS base, so the fields are reformatted and the
    ''' ST unit value is recalculated.
    ''' </summary>
    Private Sub txt_PrReducao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating
        Try
            If txt_PrReducao.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            Call AtualizarValorUnitarioSt()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaIPI_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaIPI.GotFocus
        Call ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.", 0)
    End Sub

    Private Sub txt_AliquotaIPI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaIPI_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaIPI.LostFocus
        Call SemFocus(Me, txt_AliquotaIPI, 1)
    End Sub

    ''' <summary>
    ''' The IPI rate only reformats the fields. Unlike the ICMS rate and the reduction percentage,
    ''' it does not recalculate the ST unit value.
    ''' </summary>
    Private Sub txt_AliquotaIPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating
        Try
            If txt_AliquotaIPI.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza.", 0)
        ' When the nature field does not hold a number on entry, Busca_Natureza is called.
        If Not IsNumeric(txt_CME.Text) Then Call Busca_Natureza()
    End Sub


    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the stock nature code, then makes sure the order exists and loads its taxes and
    ''' sale-order data.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()

                Dim TbLocalizar As New ADODB.Recordset
                Dim Str_SQL As String

                With TbLocalizar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The SQL is chosen by whether Codigo_Usuario is set, whether per-user nature
                ' control is on, and whether a numeric group code exists. Every variant requires
                ' an active nature with CD_TRANSACAO 2 for the current company.
                If Codigo_Usuario <> Nothing Then

                    If Usa_Controle_Natureza_Estoque = 0 Then

                        ' With nature control off (Usa_Controle_Natureza_Estoque = 0), any
                        ' matching nature with X_FATURAMENTO = 1 is accepted, and no access table
                        ' is joined.
                        Str_SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        If IsNumeric(Cod_Grupo_Usuario) Then
                            ' With a numeric group code, the nature must also be granted to that
                            ' group through the group access table.
                            Str_SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND (dbo.TBL_CME.X_ATIVO  = 1) AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' Without a numeric group code, access is checked per user through
                            ' CD_CODUSUARIO.
                            Str_SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND (dbo.TBL_CME.X_ATIVO  = 1) AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If

                    End If

                Else
                    ' When Codigo_Usuario is not set, the X_FATURAMENTO filter is left out, so
                    ' this branch accepts more natures than the others.
                    Str_SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If


                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocalizar, Str_SQL)

                Str_SQL = String.Empty

                If TbLocalizar.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_CME.Text = TbLocalizar.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    ' Taxes depend on a saved order, so an unsaved order (lbl_Cod not numeric) is
                    ' created with Gravar(0) first. If lbl_Cod is still not numeric afterwards,
                    ' the save did not produce a code and the tax steps are skipped.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Call Gravar(0)
                        If Not IsNumeric(lbl_Cod.Text) Then TbLocalizar.Close() : Exit Sub
                    End If

                    ' Get_Impostos(True) runs before Get_Venda_Ordem. Both run only after a valid
                    ' nature has been accepted and the order has a code.
                    Call Get_Impostos(True)
                    Call Get_Venda_Ordem()
                End If

                TbLocalizar.Close()
                TbLocalizar = Nothing

            Else
                ' Non-numeric text clears the description and any error icon without cancelling,
                ' so the field can be left this way.
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the nature search and then runs the same save-then-taxes sequence as
    ''' txt_CME_Validating. That sequence runs whether or not a nature was chosen in the search.
    ''' </summary>
    Private Sub btn_CME_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME.Click
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        If Not IsNumeric(lbl_Cod.Text) Then
            Call Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        End If
        Call Get_Impostos(True)
        Call Get_Venda_Ordem()
    End Sub

    Private Sub txt_DtEntrega_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEntrega_Produto.GotFocus
        Call ComFocus(Me, txt_DtEntrega_Produto, "Data de Entrega do Produto.", 0)
    End Sub

    Private Sub txt_DtEntrega_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEntrega_Produto.LostFocus
        Call SemFocus(Me, txt_DtEntrega_Produto, 1)
    End Sub

    Private Sub txt_DtEntrega_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrega_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega_Produto.Validating
        Try
            ' A blank delivery date is allowed. Only non-blank text is checked with Format_Data,
            ' and a False result cancels so focus stays on the field.
            If Trim(Me.txt_DtEntrega_Produto.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega_Produto, txt_DtEntrega_Produto.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' When X_Digita_Lote is off, every typed character is discarded. The lot can then be
        ' filled only through btn_Lote_Click, which the key held in Cd_Campo_Pesq also opens.
        If X_Digita_Lote = True Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

End Class
