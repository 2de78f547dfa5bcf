' Handles the header fields of a simplified billing note: it looks up typed launch, currency and
' SPED message codes in the database, prints the invoice or report once the launch is finalized,
' and writes ICMS substitution totals into the observation box. Lookups share one pattern: a
' numeric guard, a status-bar message flushed with DoEvents, a client-side ADODB recordset, then
' the label and ErrorProvider are updated. Shared state includes _codigoLancamentoAnterior,
' _statusLancamento, Codigo_Pesquisado and frm_Nome, which is set before each search form is
' opened. Pressing Enter on the last header fields validates first and only then calls
' GravarCabecalhoEnter.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Propriedades"

#End Region

#Region "Validação"

    ''' <summary>
    ''' Runs a lookup only when the code has changed. A match sets Codigo_Pesquisado and calls
    ''' Localizar. A miss warns the user, clears the box and calls Novo(0, False). Either way the
    ''' code that was handled is remembered for the next check.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Non-numeric or empty text counts as 0. For example, if 15 was last handled and the
            ' user retypes 15, no query runs. Clearing the box after a miss also exits here,
            ' because 0 was stored.
            If If(IsNumeric(txt_Codigo.Text), txt_Codigo.Text, 0) = _codigoLancamentoAnterior Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then

                Dim rst_Pesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim str_Pesquisa As String

                With rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code text is concatenated straight into the SQL. Only the IsNumeric test
                    ' above limits what it can contain.
                    str_Pesquisa = "SELECT CD_LANCAMENTO " & _
                                   "FROM DBO.TBL_NOTAS_FATURAMENTO " & _
                                   "WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, str_Pesquisa)
                    str_Pesquisa = String.Empty

                    ' RecordCount gives a real count here only because the cursor was set to
                    ' adUseClient. A server-side forward-only cursor reports -1.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Clearing the box makes the assignment after the If store 0, so leaving
                        ' the empty field again skips the lookup.
                        txt_Codigo.Text = ""
                        Novo(0, False)
                    End If

                    .Close()
                End With

                rst_Pesquisa = Nothing
            End If

            ' Recorded after both the found and not-found branches, and also for non-numeric text
            ' (as 0). This is the value the early exit compares against next time.
            _codigoLancamentoAnterior = If(IsNumeric(txt_Codigo.Text), txt_Codigo.Text, 0)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Opens the change log only when a numeric launch code is present. frm_Nome is set to this
    ''' form's name before Centra_Pesquisa is called.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub btn_ImprimirFatura_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImprimirFatura.Click

        ' Requires a finalized launch and an X_FATURA flag on the note series row that converts to
        ' True. AndAlso means the series lookup by txt_SerieNF is only run for finalized launches.
        If _statusLancamento = EStatusLancamento.Finalizado AndAlso CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_FATURA", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & txt_SerieNF.Text & ")", "", "")) Then
            Call Relatorio_Fatura()
        End If

    End Sub

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlCotacao.GotFocus

        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)

    End Sub

    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress

        ' NumerosD receives the key code and the current text of the active control, which is
        ' txt_VlCotacao while the user types in it.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlCotacao.LostFocus

        Call SemFocus(Me, txt_VlCotacao, 1)

    End Sub

    Private Sub txt_VlCotacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating

        Try

            ' When the text still equals txt_DescCampo, Formata_Campos is skipped.
            If txt_VlCotacao.Text = txt_DescCampo Then
                Exit Sub
            Else
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.GotFocus

        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)

    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.LostFocus

        Call SemFocus(Me, txt_Moeda, 1)

    End Sub


    ''' <summary>
    ''' e.Handled is set for every key before any branch. Shift+Enter also matches the Enter test,
    ''' so validation and saving run before focus moves backwards.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown

        Try
            e.Handled = True

            If e.KeyCode = Keys.Enter Then
                ' ValidarMoeda runs before GravarCabecalhoEnter, so the label, error icon and
                ' quotation are refreshed before the header is saved.
                If ValidarUltimoCampoCabecalho(sender) Then
                    ValidarMoeda()
                    GravarCabecalhoEnter(e)
                End If
            End If

            ' Cd_Campo_Pesq is the key that opens the currency search, the same action as clicking
            ' btn_Moeda.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If

            If e.Shift AndAlso e.KeyCode = Keys.Enter Then
                ' forward=False moves focus to the previous control in tab order.
                Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress

        ' Numeros filters each keystroke for this integer code field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating

        ' Also runs when focus leaves the field, so after Enter the lookup can run a second time.
        ValidarMoeda()

    End Sub

    ''' <summary>
    ''' A numeric code is looked up in SEL_FINANCEIRO_MOEDAS. A miss clears lbl_Moeda and shows the
    ''' error icon. A hit fills the description, clears the icon and fetches the quotation.
    ''' Non-numeric text, including empty, clears both without querying.
    ''' </summary>
    Private Sub ValidarMoeda()

        Try

            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Pesquisa As New ADODB.Recordset
                Dim str_Pesquisa As String

                With rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    str_Pesquisa = "SELECT DS_MOEDA " & _
                                   "FROM DBO.SEL_FINANCEIRO_MOEDAS " & _
                                   "WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, str_Pesquisa)
                    str_Pesquisa = String.Empty

                    If .RecordCount = 0 Then

                        lbl_Moeda.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    Else

                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                        ' The quotation is requested only once the currency code is confirmed to
                        ' exist.
                        Call Get_Cotacao_Moeda()

                    End If

                    .Close()
                End With

                rst_Pesquisa = Nothing
            Else

                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Moeda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Moeda.Click

        Try

            'Define disparador da pesquisa
            frm_Nome = Me.Name & "_Moeda"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

            ' After Centra_Pesquisa returns, a numeric currency refreshes only the quotation.
            ' ValidarMoeda is not called here, so lbl_Moeda is updated elsewhere or when focus
            ' leaves.
            If IsNumeric(txt_Moeda.Text) Then
                Get_Cotacao_Moeda()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets frm_Nome to "CHAMOU_CADASTRO" and frm_Chamou to this form before calling
    ''' Get_Tela_Padrao(0).
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' Codigo_Pesquisado is overwritten only for a numeric client, so an empty client leaves
        ' whatever value it already held.
        If IsNumeric(txt_Cliente.Text) Then
            Codigo_Pesquisado = txt_Cliente.Text
        End If

        Get_Tela_Padrao(0)

    End Sub

    Private Sub btn_ImprimirLaudo_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImprimirLaudo.Click

        ' The report prints only for finalized launches. Unlike the invoice, no series flag is
        ' checked.
        If _statusLancamento = EStatusLancamento.Finalizado Then
            Call Relatorio_Laudo()
        End If

    End Sub

    ''' <summary>
    ''' Branches on Cod_Tipo_Empresa. Value 3 adds up ICMS substitution item by item. Value 5 uses
    ''' per-item guideline values at a fixed 12% rate. Any other value does nothing.
    ''' </summary>
    Private Sub btn_Mensagem_ICMS_TRR_Click(sender As System.Object, e As System.EventArgs) Handles btn_Mensagem_ICMS_TRR.Click

        Try

            Select Case Cod_Tipo_Empresa

                Case 3
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If

                    If Not IsNumeric(txt_Cliente.Text) Then
                        Exit Sub
                    End If

                    ' Stops with a warning when the launch has no items, so the loop below always
                    ' has at least one row to sum.
                    If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & lbl_Cod.Text) <= 0 Then
                        MsgBox("Nenhum Produto Localizado para Cálculo!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    Dim rst_DadosItens As New ADODB.Recordset
                    Dim str_DadosItens As String

                    With rst_DadosItens
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        str_DadosItens = "SELECT CD_MATERIAL, " & _
                                            "AL_ICMS, " & _
                                            "NR_MARGEM_ST_MATERIAL, " & _
                                            "VL_BASE_ICMS, " & _
                                            "VL_ICMS, " & _
                                            "VL_IPI, " & _
                                            "VL_BASE_ICMS_SUBST, " &
                                            "X_IPI_BICMS, " &
                                            "X_IPI_BICMSST " & _
                                            "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                                            "WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_DadosItens, str_DadosItens)
                        str_DadosItens = String.Empty

                        ' The Finally closes the recordset even if a conversion in the loop
                        ' throws. The exception then reaches the outer Catch.
                        Try
                        If .RecordCount > 0 Then

                            ' These are declared As String, but the arithmetic below depends on
                            ' implicit numeric conversion. For example, a margin of "40" gives 40
                            ' / 100 = 0.4.
                            Dim Icms_Base_St As String = 0
                            Dim Vl_Icms_St As String = 0
                            Dim Margem_St As String = 0
                            Dim Aliq_Icms_St As String = 0

                            Dim ds_Dados_AliquotaVenda As New DataSet
                            Dim Uf_Cliente As String

                            'Buscar Dados aba Clientes
                            frm_Principal.st_Status.Text = "Aguarde... Buscando UF Entidade."
                            System.Windows.Forms.Application.DoEvents()
                            ' The client code is converted to Long and written with the invariant
                            ' culture before being placed in the filter.
                            Uf_Cliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & CLng(txt_Cliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture), "", "")

                            ' These totals are not local, so they are reset here. Without the
                            ' reset, repeated clicks would add to the previous totals.
                            Vl_Base_GNRE_ST = 0
                            VL_GNRE_ST = 0

                            Do While Not .EOF

                                ds_Dados_AliquotaVenda.Clear()
                                ds_Dados_AliquotaVenda = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, .Fields("CD_MATERIAL").Value, Uf_Cliente, False, 0, 0)

                                ' The tax grid for the client, material and UF is queried for each
                                ' item. Its margin and rate are used only when each is greater
                                ' than 0, and each falls back on its own to the item's
                                ' NR_MARGEM_ST_MATERIAL or AL_ICMS. If no table or no row comes
                                ' back, both fall back.
                                If ds_Dados_AliquotaVenda.Tables.Count > 0 Then
                                    If ds_Dados_AliquotaVenda.Tables(0).Rows.Count > 0 Then
                                        If CDbl(ds_Dados_AliquotaVenda.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()) > 0 Then
                                            Margem_St = ds_Dados_AliquotaVenda.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                                        Else
                                            Margem_St = .Fields("NR_MARGEM_ST_MATERIAL").Value
                                        End If

                                        If CDbl(ds_Dados_AliquotaVenda.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString()) > 0 Then
                                            Aliq_Icms_St = ds_Dados_AliquotaVenda.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString()
                                        Else
                                            Aliq_Icms_St = .Fields("AL_ICMS").Value
                                        End If
                                    Else
                                        Margem_St = .Fields("NR_MARGEM_ST_MATERIAL").Value
                                        Aliq_Icms_St = .Fields("AL_ICMS").Value
                                    End If
                                Else
                                    Margem_St = .Fields("NR_MARGEM_ST_MATERIAL").Value
                                    Aliq_Icms_St = .Fields("AL_ICMS").Value
                                End If

                                ' IPI joins the base only when X_IPI_BICMS is False and
                                ' X_IPI_BICMSST is True. Example: base 1000, IPI 100 and margin 40
                                ' give 1.4 × 1100 = 1540; otherwise the result is 1.4 × 1000 =
                                ' 1400.
                                If .Fields("X_IPI_BICMS").Value = False And .Fields("X_IPI_BICMSST").Value = True Then
                                    Icms_Base_St = (1 + Margem_St / 100) * CDbl(.Fields("VL_BASE_ICMS").Value + .Fields("VL_IPI").Value)
                                Else
                                    Icms_Base_St = (1 + Margem_St / 100) * CDbl(.Fields("VL_BASE_ICMS").Value)
                                End If

                                ' The ST value is the rate applied to the ST base minus the item's
                                ' own ICMS. Example: 18% of 1540 is 277.2, and minus 120 gives
                                ' 157.2. A margin of zero or less zeroes both the value and the
                                ' base, so the item adds nothing.
                                If Margem_St > 0 Then
                                    Vl_Icms_St = (Aliq_Icms_St / 100 * Icms_Base_St) - CDbl(.Fields("VL_ICMS").Value)
                                Else
                                    Vl_Icms_St = 0
                                    Icms_Base_St = 0
                                End If

                                Vl_Base_GNRE_ST = CDbl(Vl_Base_GNRE_ST) + CDbl(Icms_Base_St)
                                VL_GNRE_ST = CDbl(VL_GNRE_ST) + CDbl(Vl_Icms_St)

                                .MoveNext()
                            Loop

                            ' The text is appended after a space when the observation already has
                            ' content. Each click appends again rather than replacing. "Standard"
                            ' formats with two decimals and group separators.
                            If Trim(txt_OBS.Text) <> "" Then
                                txt_OBS.Text = txt_OBS.Text & " Valor Base Icms Substituição: " & Format(CDbl(Vl_Base_GNRE_ST), "Standard") & " Valor Icms Substituição: " & Format(CDbl(VL_GNRE_ST), "Standard")
                            Else
                                txt_OBS.Text = "Valor Base Icms Substituição: " & Format(CDbl(Vl_Base_GNRE_ST), "Standard") & " Valor Icms Substituição: " & Format(CDbl(VL_GNRE_ST), "Standard")
                            End If

                        End If

                        Finally
                        .Close()
                        End Try
                    End With

                    rst_DadosItens = Nothing

                Case 5

                    ' The launch, branch and client must all be numeric, because each is used in
                    ' the SQL or passed through CInt below.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If

                    If Not IsNumeric(ed_Filial.Text) Then
                        Exit Sub
                    End If

                    If Not IsNumeric(txt_Cliente.Text) Then
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores de Pauta."

                    System.Windows.Forms.Application.DoEvents()

                    Dim rst_Pesquisa As New ADODB.Recordset
                    Dim str_Pesquisa As String

                    With rst_Pesquisa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' HAVING COUNT(*) > 0 makes the query return no row when the launch has no
                        ' items. Otherwise SUM would return one row of NULLs, and the CDbl calls
                        ' would then fail.
                        str_Pesquisa = "SELECT SUM(NR_QUANTIDADE * VL_UNITARIO_PAUTA_FILIAL) AS VL_BASE_ORIGEM, " & _
                                       "SUM(NR_QUANTIDADE * VL_UNITARIO_PAUTA_ENTIDADE) AS VL_BASE_DESTINO " & _
                                       "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " & _
                                       "WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " HAVING COUNT(*) > 0"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, str_Pesquisa)
                        str_Pesquisa = String.Empty

                        If .RecordCount > 0 Then

                            ' Unlike case 3, the observation is replaced, not appended.
                            txt_OBS.Clear()

                            ' When Verifica_UF_Filial_Entidade returns False, both origin and
                            ' destination lines are written; otherwise only origin. ICMS is always
                            ' 12% of the base, so a base of 5000 shows 600.00.
                            If Not Verifica_UF_Filial_Entidade(CInt(ed_Filial.Text), CInt(txt_Cliente.Text)) Then

                                txt_OBS.Text = "BASE DE CALCULO ORIGEM R$ " & Format(CDbl(.Fields("VL_BASE_ORIGEM").Value), "Standard") & " - ICMS " & Format(CDbl((.Fields("VL_BASE_ORIGEM").Value * 12) / 100), "Standard") & _
                                                vbNewLine & "BASE DE CALCULO DESTINO R$ " & Format(CDbl(.Fields("VL_BASE_DESTINO").Value), "Standard") & " - ICMS " & Format(CDbl((.Fields("VL_BASE_DESTINO").Value * 12) / 100), "Standard")

                            Else

                                txt_OBS.Text = "BASE DE CALCULO ORIGEM R$ " & Format(CDbl(.Fields("VL_BASE_ORIGEM").Value), "Standard") & " - ICMS " & Format(CDbl((.Fields("VL_BASE_ORIGEM").Value * 12) / 100), "Standard")

                            End If
                        End If

                        .Close()
                    End With

                    rst_Pesquisa = Nothing

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_ObsSped_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.GotFocus

        Call ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)

    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.LostFocus

        Call SemFocus(Me, txt_OBSSped, 1)

    End Sub

    Private Sub txt_ObsSped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBSSped.KeyPress

        ' Numeros restricts the field to the numeric message code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Unlike the currency field, the search key is checked before Enter. Enter validates the
    ''' message and saves the header only when ValidarUltimoCampoCabecalho allows it.
    ''' </summary>
    Private Sub txt_ObsSped_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown

        Try
            e.Handled = True

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_ObsSped_Click(sender, e)
            End If

            If e.KeyCode = Keys.Enter Then
                If ValidarUltimoCampoCabecalho(sender) Then
                    ValidarObservacaoSped()
                    GravarCabecalhoEnter(e)
                End If
            End If

            ' Shift+Enter has already passed the Enter branch above before focus moves back.
            If e.Shift AndAlso e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_ObsSped_Validating(sender As Object, e As CancelEventArgs) Handles txt_OBSSped.Validating

        ValidarObservacaoSped()

    End Sub

    ''' <summary>
    ''' Same lookup pattern as ValidarMoeda, against TBL_MENSAGENS, filling lbl_OBSSped. Nothing
    ''' else is triggered after a hit. Text equal to txt_DescCampo skips the lookup and leaves the
    ''' label and icon as they were.
    ''' </summary>
    Private Sub ValidarObservacaoSped()

        Try

            If txt_OBSSped.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_OBSSped.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Pesquisa As New ADODB.Recordset
                Dim str_Pesquisa As String

                With rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    str_Pesquisa = "SELECT DS_MENSAGEM " & _
                                   "FROM DBO.TBL_MENSAGENS " & _
                                   "WHERE CD_MENSAGEM = " & txt_OBSSped.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Pesquisa, str_Pesquisa)
                    str_Pesquisa = String.Empty

                    If .RecordCount = 0 Then

                        lbl_OBSSped.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    Else

                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                rst_Pesquisa = Nothing
            Else

                lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the standard search with "frm_Mensagem", with frm_Nome suffixed "_Mensagem_SPED".
    ''' Unlike btn_Moeda, nothing is revalidated after it returns.
    ''' </summary>
    Private Sub btn_ObsSped_Click(sender As System.Object, e As System.EventArgs) Handles btn_OBSSped.Click

        Try

            'Define disparador da pesquisa
            frm_Nome = Me.Name & "_Mensagem_SPED"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
