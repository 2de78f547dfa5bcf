' Code-behind for an invoice form: button handlers that work out tax figures from the invoice's
' items and write them into the observation text, plus focus, key and validation handlers for
' several lookup fields. The open invoice is identified by the code in lbl_Cod, and the customer
' and branch by txt_Cliente and ed_Filial. Records are read through ADODB recordsets on the shared
' CnBanco connection, opened via Abrir_RecordSet. Each lookup field follows the same pattern:
' GotFocus and LostFocus call ComFocus and SemFocus, the search key opens a search form, and
' Validating checks the typed code against its table. Errors in most handlers are passed to
' Trata_Erros, along with the handler's name.
Imports nMivorio.Principal.CadastrosBasicos.Mensagens.Telas.Mensagem
Imports System.Data.SqlClient
Imports nMivorio.Principal.Operacoes.Telas.OrdensServicos

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Botões de Funções de Rotina"
    ''' <summary>
    ''' Builds a tax note in txt_OBS. The branch depends on Cod_Tipo_Empresa: with 3 it sums a
    ''' substitution base and value over the invoice items, and with 5 it totals price-list bases.
    ''' Any other value does nothing.
    ''' </summary>
    Private Sub btn_Mensagem_ICMS_TRR_Click(sender As System.Object, e As System.EventArgs) Handles btn_Mensagem_ICMS_TRR.Click

        Try

            Select Case Cod_Tipo_Empresa

                Case Is = 3

                    ' Nothing can be calculated until the invoice has a numeric code, so the
                    ' handler leaves silently.
                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If

                    ' An invoice with no item rows gets a warning and no change to the
                    ' observation.
                    If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & lbl_Cod.Text) <= 0 Then
                        MsgBox("Nenhum Produto Localizado para Cálculo!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    Dim Rst As New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' Besides the item's ICMS values, each row brings its own margin and rate,
                        ' which are used as fallbacks when the tax grid gives none.
                        Sql = "SELECT CD_MATERIAL, AL_ICMS, NR_MARGEM_ST_MATERIAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, VL_BASE_ICMS_SUBST, X_IPI_BICMS, X_IPI_BICMSST FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                        Sql = ""

                        ' The Finally closes the recordset even when the loop throws; the outer
                        ' Catch still reports the error.
                        Try
                        If .RecordCount > 0 Then

                            ' These are declared As String but hold numbers; Visual Basic converts
                            ' them implicitly in the arithmetic and comparisons below.
                            Dim Vl_Base_ST As String = 0
                            Dim Vl_ICMS_ST As String = 0
                            Dim Nr_Margem_ST As String = 0
                            Dim Al_ICMS_ST As String = 0
                            Dim Ds_Grade As New DataSet

                            frm_Principal.st_Status.Text = "Aguarde... Buscando UF Entidade."
                            Application.DoEvents()

                            ' The customer's state is read once before the loop, because every
                            ' item on the invoice shares the same customer.
                            Dim UF_Entidade As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

                            ' These totals are not declared in this method, so they are reset here
                            ' to stop a second click from adding to the first run's figures.
                            Vl_Base_GNRE_ST = 0
                            VL_GNRE_ST = 0

                            Do While Not .EOF

                                Ds_Grade.Clear()
                                ' The tax grid is fetched for each material, using the customer
                                ' and that customer's state.
                                Ds_Grade = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, .Fields("CD_MATERIAL").Value, UF_Entidade, False, 0, 0)

                                If Ds_Grade.Tables.Count > 0 Then

                                    If Ds_Grade.Tables(0).Rows.Count > 0 Then

                                        ' A grid margin of zero or less falls back to the
                                        ' material's own margin; the text is converted to a number
                                        ' for the comparison.
                                        If Ds_Grade.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString > 0 Then
                                            Nr_Margem_ST = Ds_Grade.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                        Else
                                            Nr_Margem_ST = .Fields("NR_MARGEM_ST_MATERIAL").Value
                                        End If

                                        ' In the same way, the grid's substitution rate is used
                                        ' only when it is positive; otherwise the item's ICMS rate
                                        ' is used.
                                        If Ds_Grade.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString > 0 Then
                                            Al_ICMS_ST = Ds_Grade.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString
                                        Else
                                            Al_ICMS_ST = .Fields("AL_ICMS").Value
                                        End If

                                    Else
                                        Nr_Margem_ST = .Fields("NR_MARGEM_ST_MATERIAL").Value
                                        Al_ICMS_ST = .Fields("AL_ICMS").Value
                                    End If

                                Else
                                    Nr_Margem_ST = .Fields("NR_MARGEM_ST_MATERIAL").Value
                                    Al_ICMS_ST = .Fields("AL_ICMS").Value
                                End If

                                ' IPI joins the substitution base only when it is excluded from
                                ' the ICMS base but flagged for the substitution base. Example:
                                ' margin 40, ICMS base 100, IPI 10 gives (1 + 0.40) × 110 = 154;
                                ' without the flags it gives 140.
                                If .Fields("X_IPI_BICMS").Value = False And .Fields("X_IPI_BICMSST").Value = True Then
                                    Vl_Base_ST = (1 + Nr_Margem_ST / 100) * CDbl(.Fields("VL_BASE_ICMS").Value + .Fields("VL_IPI").Value)
                                Else
                                    Vl_Base_ST = (1 + Nr_Margem_ST / 100) * CDbl(.Fields("VL_BASE_ICMS").Value)
                                End If

                                ' The ICMS already charged on the item is subtracted. Continuing
                                ' the example with rate 18 and item ICMS 18: 0.18 × 154 − 18 =
                                ' 9.72. A zero margin means the item adds nothing to either total.
                                If Nr_Margem_ST > 0 Then
                                    Vl_ICMS_ST = Al_ICMS_ST / 100 * Vl_Base_ST - CDbl(.Fields("VL_ICMS").Value)
                                Else
                                    Vl_ICMS_ST = 0
                                    Vl_Base_ST = 0
                                End If

                                ' The per-item values are added into the two totals, which end up
                                ' as the sums over all items.
                                Vl_Base_GNRE_ST = CDbl(Vl_Base_GNRE_ST) + CDbl(Vl_Base_ST)
                                VL_GNRE_ST = CDbl(VL_GNRE_ST) + CDbl(Vl_ICMS_ST)

                                .MoveNext()

                            Loop

                            ' Existing observation text is kept and the totals are appended after
                            ' it; an empty box gets the totals alone.
                            If Trim(txt_OBS.Text) <> "" Then
                                txt_OBS.Text = txt_OBS.Text & " Valor Base Icms Substituição " & Format(CDbl(Vl_Base_GNRE_ST), "Standard") & " Valor Icms Substituição: " & Format(CDbl(VL_GNRE_ST), "Standard")
                            Else
                                txt_OBS.Text = "Valor Base Icms Substituição " & Format(CDbl(Vl_Base_GNRE_ST), "Standard") & " Valor Icms Substituição: " & Format(CDbl(VL_GNRE_ST), "Standard")
                            End If

                        End If

                        Finally
                        .Close()
                        End Try

                        Rst = Nothing
                    End With

                Case Is = 5

                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If

                    If IsNumeric(ed_Filial.Text) = False Then
                        Exit Sub
                    End If

                    If IsNumeric(txt_Cliente.Text) = False Then
                        Exit Sub
                    End If

                    ' The status bar text is set before the query, and DoEvents lets it repaint.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores de Pauta."
                    Application.DoEvents()

                    Dim Rst As New ADODB.Recordset
                    Dim Sql As String

                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' HAVING COUNT(*) > 0 makes the query return no row when the invoice has
                        ' no items, so RecordCount is 0 and txt_OBS is left as it was.
                        Sql = "SELECT SUM(NR_QUANTIDADE * VL_UNITARIO_PAUTA_FILIAL) AS VL_BASE_ORIGEM, SUM(NR_QUANTIDADE * VL_UNITARIO_PAUTA_ENTIDADE) AS VL_BASE_DESTINO FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " HAVING COUNT(*) > 0"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                        Sql = ""

                        If .RecordCount > 0 Then

                            ' In this branch the observation is replaced, not appended to.
                            txt_OBS.Clear()

                            ' When Verifica_UF_Filial_Entidade returns False, both the origin and
                            ' destination bases are written; otherwise only the origin is written.
                            ' ICMS is shown as 12% of each base, for example a base of 1000 shows
                            ' ICMS 120.00.
                            If Verifica_UF_Filial_Entidade(CInt(ed_Filial.Text), CInt(txt_Cliente.Text)) = False Then
                                txt_OBS.Text = "BASE DE CALCULO ORIGEM R$ " & Format(CDbl(.Fields("VL_BASE_ORIGEM").Value), "Standard") & " - ICMS " & Format(CDbl(.Fields("VL_BASE_ORIGEM").Value * 12 / 100), "Standard") & vbNewLine & "BASE DE CALCULO DESTINO R$ " & Format(CDbl(.Fields("VL_BASE_DESTINO").Value), "Standard") & " - ICMS " & Format(CDbl(.Fields("VL_BASE_DESTINO").Value * 12 / 100), "Standard")
                            Else
                                txt_OBS.Text = "BASE DE CALCULO ORIGEM R$ " & Format(CDbl(.Fields("VL_BASE_ORIGEM").Value), "Standard") & " - ICMS " & Format(CDbl(.Fields("VL_BASE_ORIGEM").Value * 12 / 100), "Standard")
                            End If

                        End If

                        .Close()

                        Rst = Nothing
                    End With

            End Select

        Catch ex As Exception
            ' Any failure in either branch ends up here, and the handler's name is added to the
            ' message.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Campos de Entrada de Dados"

#Region "Txt_ObsSped"
    Private Sub txt_ObsSped_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBSSped.GotFocus

        Call ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)

    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBSSped.LostFocus

        Call SemFocus(Me, txt_OBSSped, 1)

    End Sub

    Private Sub txt_ObsSped_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown

        Try

            ' The search key opens the same lookup as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_ObsSped_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_ObsSped_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating

        Try

            ' When the text equals txt_DescCampo, validation is skipped and the label and error
            ' icon are left unchanged.
            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub

            ' Only numeric codes are looked up. Any other text, including empty, clears the
            ' description and the error, so the field may be left blank.
            If IsNumeric(txt_OBSSped.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & txt_OBSSped.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                Sql = ""

                ' An unknown code shows the error icon, and e.Cancel keeps focus in the field
                ' until it is corrected or cleared.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' A found code puts the message text into the label and clears any earlier
                    ' error icon.
                    lbl_OBSSped.Text = Rst.Fields("DS_MENSAGEM").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()

                Rst = Nothing

            Else
                lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_ObsSped_Click(sender As System.Object, e As System.EventArgs) Handles btn_OBSSped.Click

        Try

            ' frm_Nome is set outside this method before the search opens; the "_Mensagem_SPED"
            ' suffix marks this lookup as the SPED observation search over frm_Mensagem.
            frm_Nome = Me.Name & "_Mensagem_SPED"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Txt_Tabela_Preco"
    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus

        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)

    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus

        Call SemFocus(Me, txt_Tabela_Preco, 1)

    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try

            ' The search key opens the price table lookup, then leaves so that no further key
            ' handling runs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
                Exit Sub
            End If

            ' Key combinations held with Control are ignored.
            If e.Modifiers = System.Windows.Forms.Keys.Control Then Exit Sub

            If e.KeyCode = Cd_Campo_Pesq Then

                frm_Nome = Me.Name & "_Mensagem"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try

            ' As with the SPED field, text equal to txt_DescCampo skips the lookup.
            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only active price tables (X_ATIVO = 1) are accepted, so an inactive code fails
                ' validation just as an unknown one does.
                Sql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " And X_ATIVO = 1 "

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                Sql = ""

                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tabela_Preco.Text = Rst.Fields("DS_TABELA_PRECO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()

                Rst = Nothing

            Else
                ' Non-numeric or empty text clears the description and the error without looking
                ' anything up.
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tabela_Preco.Click

        Try

            ' Unlike the SPED lookup, frm_Nome gets the plain form name before the price table
            ' search opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region

#Region "Botões de Funções de Rotina"
    Private Sub btn_Gerar_Financeiro_lick(sender As System.Object, e As System.EventArgs) Handles btn_Gerar_Financeiro.Click

        ' Financial entries are generated only when the status text equals 2; for any other status
        ' the click does nothing. Before GerarFinanceiro runs, the user must confirm.
        If ed_Status.Text = 2 Then

            If MsgBox("Confirma Gerar Financeiro do Lançamento Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Call GerarFinanceiro(True)

        End If

    End Sub

    Private Sub btn_Regra_OBS_Click(sender As Object, e As System.EventArgs) Handles btn_Regra_OBS.Click

        Try

            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' Get_Regra_OBS_NF receives the current observation and returns the text that replaces
            ' it.
            txt_OBS.Text = Get_Regra_OBS_NF(lbl_Cod.Text, txt_OBS.Text, 1)

            '---------------------------------------------------------------
            'Rotina Específica Para Empresas de Método Simples Nacional

            If Me.Nr_Tributacao = 3 Then

                ' The credit note is added only when the invoice total is positive and the
                ' company's credit percentage is above zero.
                If ed_VlTotalNF.Text > 0 Then

                    If Me.Pr_Credito_Simples_Nacional > 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Método Base de Cálculo Simples Nacional."
                        Application.DoEvents()

                        Dim Metodo_Base_Calc_Simples As String
                        ' The company's tax setting decides which base is used for the credit. A
                        ' missing or non-numeric value is treated as "0".
                        Metodo_Base_Calc_Simples = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_BASE_CREDITO_SIMPLES_NACIONAL", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                        If IsNumeric(Metodo_Base_Calc_Simples) = False Then Metodo_Base_Calc_Simples = "0"

                        Dim Vl_Baste_Calc_Simples As String = ""

                        ' Method "0" uses the whole invoice total as the base.
                        If Metodo_Base_Calc_Simples = "0" Then

                            Vl_Baste_Calc_Simples = ed_VlTotalNF.Text

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Base de Cálculo Simples Nacional."
                            Application.DoEvents()

                            ' Any other method sums the item totals, leaving out items with tax
                            ' situation '060' or '500'.
                            Vl_Baste_Calc_Simples = Sum_Campo_Tabela("VL_TOTAL", "TBL_NOTAS_FATURAMENTO_ITENS", "DS_SITTRIBUTARIA <> '060' AND DS_SITTRIBUTARIA <> '500' AND CD_LANCAMENTO = " & lbl_Cod.Text)

                        End If

                        ' An empty or non-numeric sum is treated as zero, so no note is written.
                        If IsNumeric(Vl_Baste_Calc_Simples) = False Then Vl_Baste_Calc_Simples = "0"

                        ' Credit = base × percentage / 100. For example, a base of 2000 at 1.25%
                        ' gives 25.00. Both the amount and the percentage appear in the note.
                        If Vl_Baste_Calc_Simples > 0 Then

                            ' The credit note is appended after any existing observation, or
                            ' becomes the whole text when the observation is blank.
                            If Trim(txt_OBS.Text) = "" Then

                                txt_OBS.Text = "EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format(Vl_Baste_Calc_Simples * (Pr_Credito_Simples_Nacional / 100), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"

                            Else

                                txt_OBS.Text = txt_OBS.Text & " EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format(Vl_Baste_Calc_Simples * (Pr_Credito_Simples_Nacional / 100), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"

                            End If

                        End If

                    End If

                End If

            End If
            'Fim da Rotina Específica Para Empresas de Método Simples Nacional
            '-----------------------------------------------------------------

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Campos de Entrada de Dados"

#Region "Txt_Vendedor_Indicador_Venda"

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus

        ' Gaining focus shows the field's hint text; the last argument differs from the one passed
        ' in LostFocus.
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus

        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown

        Try

            ' The search key runs the same handler as the vendor lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Indicador_Venda_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region


#End Region

End Class
