' Event handlers for the invoice form. They cover the tax notes added to the observation text, the
' actions gated by status (GNRE, financial entries, correction letter and cancellation e-mail),
' and the focus, keystroke and validation behaviour of several entry fields. The invoice code in
' lbl_Cod.Text is concatenated into every SQL query here. _statusLancamento and _statusNfe decide
' whether status-dependent actions run. Before opening a shared search or e-mail form, the
' handlers set frm_Nome or frm_Chamou to a caller-specific name. The substitution calculation
' accumulates into Vl_Base_GNRE_ST and VL_GNRE_ST, which are not declared here and are reset at
' the start of each run.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports dalroLor.ConexaoBd
Imports dalroLor.DevProcedures
Imports dalroLor.Financeiro
Imports dalroLor.Variaveis
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Botões do Sistema"
    ''' <summary>
    ''' Only company types 3 and 5 are handled; for any other Cod_Tipo_Empresa the click does
    ''' nothing. Type 3 computes substitution ICMS per item from the tax grid. Type 5 computes
    ''' fixed-rate ICMS on guide-price totals.
    ''' </summary>
    Private Sub btn_Mensagem_ICMS_TRR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Mensagem_ICMS_TRR.Click
        Try
            Select Case Cod_Tipo_Empresa
                Case 3
                    ' A non-numeric code means no invoice is loaded, and the code is later placed
                    ' directly into SQL text, so the handler stops here.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If

                    ' Items are counted first, so an invoice with no items warns the user instead
                    ' of writing a zero-valued note.
                    If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & lbl_Cod.Text) <= 0 Then
                        MsgBox("Nenhum Produto Localizado para Cálculo!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    Dim RsAux As New ADODB.Recordset
                    Dim WsSql As String

                    With RsAux
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the check below relies on.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    WsSql = "SELECT CD_MATERIAL, AL_ICMS, NR_MARGEM_ST_MATERIAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, VL_BASE_ICMS_SUBST, X_IPI_BICMS, X_IPI_BICMSST " & _
                            "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " & _
                            "WHERE CD_LANCAMENTO = " & lbl_Cod.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RsAux, WsSql)
                    WsSql = String.Empty
                    With RsAux
                        Try
                        If .RecordCount > 0 Then
                            ' These numeric values are held in String variables, so every later
                            ' arithmetic and comparison on them goes through implicit VB
                            ' conversion between String and Double.
                            Dim Nr_Base As String = 0
                            Dim Nr_Base_Destinatario As String = 0
                            Dim Nr_Margem_Subst As String = 0
                            Dim Nr_Aliq_Subst As String = 0
                            Dim Ds_Tabela As New DataSet

                            frm_Principal.st_Status.Text = "Aguarde... Buscando UF Entidade."
                            System.Windows.Forms.Application.DoEvents()

                            ' The client's state is fetched once before the loop and reused for
                            ' every item's grid lookup.
                            Dim WsEstado As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

                            ' The accumulators are zeroed so a second click does not add onto the
                            ' previous totals. The text they produce is still appended to txt_OBS,
                            ' not replaced.
                            Vl_Base_GNRE_ST = 0
                            VL_GNRE_ST = 0

                            Do While Not .EOF
                                Ds_Tabela.Clear()
                                ' The tax grid is looked up per item by client, material and
                                ' state. Only the first row of the first table is used, and the
                                ' item's own margin and rate are the fallback.
                                Ds_Tabela = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, CStr(!CD_MATERIAL), WsEstado, False, 0, 0)
                                If Ds_Tabela.Tables.Count > 0 Then
                                    If Ds_Tabela.Tables(0).Rows.Count > 0 Then
                                        ' The grid's margin overrides the item's only when it is
                                        ' positive; zero or negative falls back to
                                        ' NR_MARGEM_ST_MATERIAL. The rate below follows the same
                                        ' rule.
                                        If CDbl(Ds_Tabela.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString) > 0 Then
                                            Nr_Margem_Subst = Ds_Tabela.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                        Else
                                            Nr_Margem_Subst = CStr(!NR_MARGEM_ST_MATERIAL)
                                        End If
                                        If CDbl(Ds_Tabela.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString) > 0 Then
                                            Nr_Aliq_Subst = Ds_Tabela.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString
                                        Else
                                            Nr_Aliq_Subst = CStr(!AL_ICMS)
                                        End If
                                    Else
                                        Nr_Margem_Subst = CStr(!NR_MARGEM_ST_MATERIAL)
                                        Nr_Aliq_Subst = CStr(!AL_ICMS)
                                    End If
                                Else
                                    Nr_Margem_Subst = CStr(!NR_MARGEM_ST_MATERIAL)
                                    Nr_Aliq_Subst = CStr(!AL_ICMS)
                                End If
                                ' IPI is added to the base only when it is excluded from the ICMS
                                ' base but included in the substitution base. Example: base 1000,
                                ' IPI 100, margin 40 gives 1.4 × 1100 = 1540; otherwise 1.4 × 1000
                                ' = 1400.
                                If !X_IPI_BICMS = False And !X_IPI_BICMSST = True Then
                                    Nr_Base_Destinatario = (1 + (Nr_Margem_Subst / 100)) * CDbl(!VL_BASE_ICMS + !VL_IPI)
                                Else
                                    Nr_Base_Destinatario = (1 + (Nr_Margem_Subst / 100)) * CDbl(!VL_BASE_ICMS)
                                End If


                                ' A zero margin zeroes both the amount and the destination base,
                                ' so that item adds nothing to either total.
                                If Nr_Margem_Subst > 0 Then
                                    ' The substitution ICMS is the rate applied to the destination
                                    ' base, minus the ICMS already charged on the item. Example:
                                    ' 18% of 1540 = 277.20, minus VL_ICMS 120 gives 157.20.
                                    Nr_Base = ((Nr_Aliq_Subst / 100) * Nr_Base_Destinatario) - CDbl(!VL_ICMS)
                                Else
                                    Nr_Base = 0
                                    Nr_Base_Destinatario = 0
                                End If


                                ' The running totals are kept in the shared fields, not in locals,
                                ' so they stay available after the handler returns.
                                Vl_Base_GNRE_ST = CDbl(Vl_Base_GNRE_ST) + CDbl(Nr_Base_Destinatario)
                                VL_GNRE_ST = CDbl(VL_GNRE_ST) + CDbl(Nr_Base)
                                .MoveNext()
                            Loop
                            ' Existing observation text is kept and the note is appended after a
                            ' space; an empty box receives the note alone.
                            If Trim(txt_OBS.Text) <> "" Then
                                txt_OBS.Text += " Valor Base Icms Substituição: " & Format(CDbl(Vl_Base_GNRE_ST), "Standard") & " Valor Icms Substituição: " & Format(CDbl(VL_GNRE_ST), "Standard")
                            Else
                                txt_OBS.Text = "Valor Base Icms Substituição: " & Format(CDbl(Vl_Base_GNRE_ST), "Standard") & " Valor Icms Substituição: " & Format(CDbl(VL_GNRE_ST), "Standard")
                            End If
                        End If
                        Finally
                        ' Finally closes the recordset even if a conversion in the loop throws;
                        ' the exception then reaches the outer Catch.
                        .Close()
                        End Try
                    End With
                    RsAux = Nothing
                ' Branch, client and invoice code must all be numeric, because each is used in a
                ' query or in the state check below.
                Case 5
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
                    Dim RsAux As New ADODB.Recordset
                    Dim WsSql As String

                    With RsAux
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The bases are the sums over all items of quantity times the branch's and
                    ' the client's unit guide price. Example: 10 × 100 = 1000.
                    WsSql = "SELECT SUM(NR_QUANTIDADE * VL_UNITARIO_PAUTA_FILIAL) AS VL_BASE_ORIGEM, SUM(NR_QUANTIDADE * VL_UNITARIO_PAUTA_ENTIDADE) AS VL_BASE_DESTINO " & _
                        "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " & _
                        "WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " HAVING COUNT(*) > 0"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RsAux, WsSql)
                    WsSql = String.Empty
                    With RsAux
                        ' The query returns one row with the totals of all items, or no
                        ' row when the invoice has no items.
                        If .RecordCount > 0 Then
                            ' Unlike type 3, this branch replaces the whole observation text
                            ' instead of appending to it.
                            txt_OBS.Clear()
                            ' When Verifica_UF_Filial_Entidade returns False, both the origin and
                            ' destination lines are written; when it returns True, only the origin
                            ' line is written.
                            If Not Verifica_UF_Filial_Entidade(Me.ed_Filial.Text, Me.txt_Cliente.Text) Then
                                ' ICMS is a fixed 12% of each base. Example: origin base 1000.00
                                ' gives ICMS 120.00.
                                txt_OBS.Text = "BASE DE CALCULO ORIGEM R$ " & Format(CDbl(!VL_BASE_ORIGEM), "Standard") & " - ICMS " & Format(CDbl(!VL_BASE_ORIGEM * 12 / 100), "Standard") & vbCrLf &
                                                "BASE DE CALCULO DESTINO R$ " & Format(CDbl(!VL_BASE_DESTINO), "Standard") & " - ICMS " & Format(CDbl(!VL_BASE_DESTINO * 12 / 100), "Standard")
                            Else
                                txt_OBS.Text = "BASE DE CALCULO ORIGEM R$ " & Format(CDbl(!VL_BASE_ORIGEM), "Standard") & " - ICMS " & Format(CDbl(!VL_BASE_ORIGEM * 12 / 100), "Standard")
                            End If
                        End If
                        .Close()
                    End With
                    RsAux = Nothing
            End Select

        Catch ex As Exception
            ' The error text carries the handler's name, so the report points to the failing
            ' event.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_GerarGNRESubstituicaoTributaria_Click(sender As Object, e As EventArgs) Handles btn_GerarGNRESubstituicaoTributaria.Click

        ' GNRE can be generated only for an entry whose status is Lancado; any other status shows
        ' a warning and stops.
        If _statusLancamento <> EStatusLancamento.Lancado Then
            MsgBox("Status do Lançamento não Permite Gerar GNRE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_GNRE)

    End Sub
#End Region
#Region "Campos com Dados Padrões"
    Private Sub txt_NrVolumes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrVolumes.GotFocus
        ' The help text shown here is what appears while the field has focus; SemFocus on
        ' LostFocus is its counterpart.
        Call ComFocus(Me, txt_NrVolumes, "Númeração dos Volumes.", 1)
    End Sub
    Private Sub txt_NrVolumes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrVolumes.LostFocus
        Call SemFocus(Me, txt_NrVolumes, 1)
    End Sub
    Private Sub txt_NrVolumes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        ' Each typed character is replaced by the result of Letras, so that function decides what
        ' the field accepts.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_ObsSped_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBSSped.GotFocus
        Call ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub
    Private Sub txt_ObsSped_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.LostFocus
        Call SemFocus(Me, txt_OBSSped, 1)
    End Sub
    Private Sub txt_ObsSped_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' The key's character code goes through Numeros and is converted back to a char, so the
        ' returned code decides which character is actually entered.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_ObsSped_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same message search as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ObsSped_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_ObsSped_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped entirely and the label and
            ' error icon stay as they are.
            If txt_OBSSped.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only a numeric entry is looked up, which also keeps the value concatenated into the
            ' SQL purely numeric; any other text clears the label and the error.
            If IsNumeric(txt_OBSSped.Text) Then
                Dim RsAux As New ADODB.Recordset
                Dim WsSql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                System.Windows.Forms.Application.DoEvents()

                With RsAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                WsSql = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS " & _
                        "WHERE CD_MENSAGEM = " & txt_OBSSped.Text

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RsAux, WsSql)
                WsSql = String.Empty

                With RsAux
                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in
                    ' the field until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A found code shows its message text beside the field, and the empty
                        ' string clears any earlier error icon.
                        lbl_OBSSped.Text = !DS_MENSAGEM
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsAux = Nothing
            Else
                lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_ObsSped_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OBSSped.Click
        Try
            ' frm_Nome must be set before Centra_Pesquisa is called, because the shared search
            ' form is opened with this caller-specific name already in place.
            frm_Nome = Me.Name & "_Mensagem_SPED"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
    Private Sub btn_Gerar_Financeiro_lick(sender As Object, e As EventArgs) Handles btn_Gerar_Financeiro.Click
        ' Financial entries are generated only for a Lancado entry, and only after the user
        ' answers Yes. Any other status does nothing, without a message.
        If _statusLancamento = EStatusLancamento.Lancado Then
            If MsgBox("Confirma Gerar Financeiro do Lançamento Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            GerarFinanceiro(True)
        End If
    End Sub

#Region "Campos de Digitação Normal"
    Private Sub txt_NrOrdemCarregamento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrOrdemCarregamento.GotFocus
        Call ComFocus(Me, txt_NrOrdemCarregamento, "Númeração da Ordem de Carregamento.", 1)
    End Sub
    Private Sub txt_NrOrdemCarregamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCarregamento.LostFocus
        Call SemFocus(Me, txt_NrOrdemCarregamento, 1)
    End Sub
    Private Sub txt_NrOrdemCarregamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrOrdemCarregamento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region
#Region "Botões do Sistema"
    Private Sub btn_NFeConsultaDisponiblidadeDosServicosOnLine_Click(sender As System.Object, e As System.EventArgs) Handles btn_NFeConsultaDisponiblidadeDosServicosOnLine.Click
        Try
            ' Both NF-e consultation buttons open the same frm_Nfe_Consulta; only the suffix
            ' written to frm_Nome beforehand differs.
            frm_Nome = Me.Name & "_Disponibilidade"
            Call Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_NFeConsultaRelacaoDosWebServicesOnLine_Click(sender As System.Object, e As System.EventArgs) Handles btn_NFeConsultaRelacaoDosWebServicesOnLine.Click
        Try
            frm_Nome = Me.Name & "_WebService"
            Call Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Regra_OBS_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_OBS.Click
        Try
            ' The rule-based observation message is built entirely inside Gerar_Mensagem_Regra;
            ' this handler only adds error reporting.
            Call Gerar_Mensagem_Regra()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Campos com Dados Padrões"
    Private Sub txt_PrDesconto_Financeiro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto_Financeiro.GotFocus
        Call ComFocus(Me, txt_PrDesconto_Financeiro, "Percentual Desconto Financeiro.", 0)
    End Sub
    Private Sub txt_PrDesconto_Financeiro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto_Financeiro.KeyPress
        ' NumerosD receives both the key and the text already in the active control, so whether a
        ' character is accepted can depend on what has been typed so far.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrDesconto_Financeiro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto_Financeiro.LostFocus
        Call SemFocus(Me, txt_PrDesconto_Financeiro, 1)
    End Sub
    Private Sub txt_PrDesconto_Financeiro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto_Financeiro.Validating
        Try
            ' Formatting is skipped when the text equals txt_DescCampo, the same guard the other
            ' Validating handlers use.
            If txt_PrDesconto_Financeiro.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Formata_Campos runs on every accepted change to the discount percentage.
            Call Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Botões do Sistema"
    Private Sub btn_Carta_Correcao_Eletronica_Click(sender As Object, e As EventArgs) Handles btn_Carta_Correcao_Eletronica.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            ' A correction letter is allowed only for an NF-e with status Autorizada, and only
            ' when an invoice code is loaded.
            If _statusNfe <> EStatusNfe.Autorizada Then
                MsgBox("Status da Documento Atual não Permite Lançamento de Carta de Correção Eletrônica!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Centra_Detalhamento(frm_Notas_Faturamento_Carta_Correcao, 1)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_NFe_ReEnviar_XML_Cancelamento_Click(sender As System.Object, e As System.EventArgs) Handles btn_NFe_ReEnviar_XML_Cancelamento.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            If _statusNfe <> EStatusNfe.Cancelamento Then
                MsgBox("Status da NF-e Diferente de Cancelamento!" & vbCrLf & "Impossível Re-Enviar XML de Cancelanento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' DefaultButton2 makes No the default answer, so pressing Enter does not resend the
            ' e-mail.
            If MsgBox("Confirma Re-Enviar Email com o Protocolo de Cancelamento para o Destinatário? " & ed_Documento.Text & "?", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' PDFs left from earlier e-mails in this session are deleted before the e-mail
                ' form opens. Each name is keyed by Sessao_ID; the boleto under Arquivos also
                ' includes the invoice code. Each Exists check makes an absent file a no-op.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                End If
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & lbl_Cod.Text & "_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & lbl_Cod.Text & "_" & Sessao_ID & ".pdf")
                End If
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                End If
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                End If
                ' frm_Chamou is set to a cancellation-specific name before frm_Email opens, so the
                ' e-mail form is opened with that caller name already in place.
                frm_Chamou = Me.Name & "_Cancelamento"
                Centra_Pesquisa_Sem_Maximizar(frm_Email)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Campos com Dados Padrões"
    Private Sub txt_tomador_Frete_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_tomador_Frete.GotFocus
        Call ComFocus(Me, txt_tomador_Frete, "Código do Tomador do Frete.", 1)
    End Sub
    Private Sub txt_tomador_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_tomador_Frete.LostFocus
        Call SemFocus(Me, txt_tomador_Frete, 1)
    End Sub
    Private Sub txt_tomador_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_tomador_Frete.KeyPress
        ' As in the SPED field, the character code passes through Numeros and the returned code
        ' becomes the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_tomador_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_tomador_Frete.KeyDown
        Try
            ' The search key opens the freight-payer search through the button's handler, so the
            ' key and the click share one path.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_tomador_Frete_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
