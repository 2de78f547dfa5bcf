' Handles part of the counter quotation form: link labels that open registration forms for the
' code typed in a box, focus and keystroke handling for the weight and volume boxes, the transport
' authorization panel, deletion of several items at once, and checks of item discounts against
' user, seller and payment-method limits. The link handlers pass the typed code to the opened form
' through the shared Variaveis.frm_Nome and Codigo_Pesquisado before opening it. When a discount
' is over its limit, the check opens frm_Autoriza_Credito and then reads X_Autorizou_Credito; if
' permission was not given, the item discount is set to zero and the fields are reformatted. Many
' handlers catch exceptions and pass the message, with the current method's name, to Trata_Erros.
Imports System.ComponentModel
Imports AutoMapper
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports ADODB

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The item discount boxes are enabled only when X_Usa_Desconto_Valor is off and
    ''' X_Permitir_Desconto_Item is on. The header discount boxes are always enabled.
    ''' </summary>
    Private Sub Usar_Desconto_Vinculado_Forma_Pagamento()
        Try

            txt_VlDesconto_Item.Enabled = (Not X_Usa_Desconto_Valor AndAlso X_Permitir_Desconto_Item)
            txt_PrDesconto_Item.Enabled = (Not X_Usa_Desconto_Valor AndAlso X_Permitir_Desconto_Item)

            txt_PrDesconto.Enabled = True
            txt_VlDesconto.Enabled = True
        Catch ex As Exception
            ' Every Catch in this class follows this pattern: it adds the running method's name
            ' from reflection to the message, so the report shows which handler failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub tab_Principal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Principal.VisibleChanged
        ' Nothing runs when the tab is hidden. Showing the tab replays its click handler, so both
        ' ways of reaching the tab refresh it in the same way.
        If tab_Principal.Visible Then
            tab_Principal_Click(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub lkb_Tipo_Orcamento_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tipo_Orcamento.LinkClicked
        ' The marker and Codigo_Pesquisado are shared state that the opened form can read. The
        ' code is passed only when the box holds a number; otherwise Codigo_Pesquisado keeps
        ' whatever value it had before.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Tipo_Orcamento.Text) Then
            Codigo_Pesquisado = txt_Tipo_Orcamento.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Tipo_Orcamento, 0)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = txt_Carteira.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = txt_FrPagto.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = txt_Vendedor.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Transportador_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Transportador.Text) Then
            Codigo_Pesquisado = txt_Transportador.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub

    ''' <summary>
    ''' Opens the same seller registration form as lkb_Vendedor, but takes its code from the sales
    ''' indicator box.
    ''' </summary>
    Private Sub lkb_Indicador_Venda_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
            Codigo_Pesquisado = txt_Vendedor_Indicador_Venda.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    ''' <summary>
    ''' Handles label100.LinkClicked and takes its code from txtObraCabecalho.
    ''' </summary>
    Private Sub lkb_Obra_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles label100.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txtObraCabecalho.Text) Then
            Codigo_Pesquisado = txtObraCabecalho.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Sends the key set up for Cd_Excluir instead of deleting directly, so the button goes
            ' through the same path as pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each guard below returns before any item is removed: no numeric quotation code, a linked
    ''' sales invoice, a linked fiscal coupon, an already printed DAV in PDV mode, or a merged
    ''' quotation.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir_Multiplos.Click

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            'Verifica se existe Nota de Venda Vinculada 
            Dim lancamentoVinculado As String


            ' A numeric CD_LANCAMENTO in TBL_NOTAS_FATURAMENTO for this quotation means an invoice
            ' already exists. An empty or non-numeric result lets the deletion continue.
            lancamentoVinculado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")

            If IsNumeric(lancamentoVinculado) Then
                MsgBox("Existe Nota Fiscal de Venda Vinculada ao Orçamento Atual!" & vbCrLf & "Impossível Excluir Itens." & vbCrLf & "Lançamento de Venda Vinculado: " & lancamentoVinculado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Verifica se existe Cupom Vinculado
            Dim Cupom As String
            Cupom = ""
            ' The quotation code is matched against CD_DAV in TBL_PDV. When a coupon exists, the
            ' quotation is reloaded through Localizar before the method returns.
            Cupom = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")

            If IsNumeric(Cupom) Then
                MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual!" & vbCrLf & "Impossível Excluir Itens." & vbCrLf & "Cupom Fiscal Nr.: " & Cupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                If IsNumeric(lbl_Cod.Text) Then
                    Codigo_Pesquisado = CLng(lbl_Cod.Text)
                    Localizar()
                End If

                Exit Sub
            End If

            ' The printed-document checks run only when both the PDV flag and the state's PAF-ECF
            ' requirements flag are set. DoEvents lets the status text paint before the lookups.
            If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then

                frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."

                Application.DoEvents()

                If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Alterar.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If


            frm_Nome = Me.Name
            ' Opens the form where the items are chosen and deleted. The steps after it assume
            ' that the deletion has finished by the time this call returns.
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' Renumbers the item codes of the services and items tables after the deletion, before
            ' the grid is reloaded, so the grid, the current item and the totals show the new
            ' numbering.
            ReordenarCodigoItens("TBL_ORCAMENTOS_SERVICOS", String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text))
            ReordenarCodigoItens("TBL_ORCAMENTOS_ITENS", String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text))

            Carrega_Grid_Itens()
            Atualiza_Item()
            Carrega_Totais_NF()

            ' Recalculates the subgroup quantity discounts for the reduced item list. It runs
            ' last, after the totals have been loaded.
            _orcamentoServico.RecalcularDescontoQuantidadeSubGrupoItensNota(CInt(lbl_Cod.Text))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Controle Tipo de Transportadora"

    Private Sub lbl_Tipo_Autorizacao_TextChanged(sender As Object, e As EventArgs) Handles lbl_Tipo_Autorizacao.TextChanged
        Try
            ControlaPainelComLabel()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A non-empty authorization type always shows its panel. An empty one hides the panel only
    ''' when pnl_Transportador is not visible; otherwise the panel's visibility is left as it is.
    ''' </summary>
    Private Sub ControlaPainelComLabel()

        Try
            If String.IsNullOrEmpty(lbl_Tipo_Autorizacao.Text) Then
                If Not pnl_Transportador.Visible Then pnl_Transportador_TipoAutorizacao.Visible = False
            Else
                If Not pnl_Transportador_TipoAutorizacao.Visible Then pnl_Transportador_TipoAutorizacao.Visible = True
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "Numeros Decimais"
    ''' <summary>
    ''' The three boxes in this region share one pattern: ComFocus shows the hint text when the box
    ''' gets focus, and SemFocus runs when it loses focus.
    ''' </summary>
    Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
        ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido.", 0)
    End Sub

    ''' <summary>
    ''' NumerosD returns the character code to keep, using the focused control's text. While typing,
    ''' that control is this box, so replacing KeyChar filters out any character that is not
    ''' allowed.
    ''' </summary>
    Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
        ' Informe Somente Numeros e "."
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
        SemFocus(Me, txt_NrPeso_Liquido, 1)
    End Sub

    ''' <summary>
    ''' Validating reformats all form fields, not just this box.
    ''' </summary>
    Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
        ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 0)
    End Sub

    Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
        ' Informe Somente Numeros e "."
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
        SemFocus(Me, txt_NrPeso_Bruto, 1)
    End Sub

    Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_NrVolumes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrVolumes.GotFocus
        ComFocus(Me, txt_NrVolumes, "Quantidade de Volumes.", 0)
    End Sub

    Private Sub txt_NrVolumes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        ' Informe Somente Numeros e "."
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrVolumes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrVolumes.LostFocus
        SemFocus(Me, txt_NrVolumes, 1)
    End Sub

    Private Sub txt_NrVolumes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrVolumes.Validating
        Formata_Campos()
    End Sub
#End Region

    Private Sub txt_VlOutras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

#End Region

#Region "FUNÇÕES ABERTAS"
    ''' <summary>
    ''' Returns early, without checking the user's limit, when the special-condition permission is
    ''' on, the special discount is above zero, and the item discount does not exceed it. Example:
    ''' special 15, item 12, so the method ends here.
    ''' </summary>
    Public Sub Validar_Desconto_Maximo_Saidas_Usuario()

        ' - Valida se o percentual desconto está maior que o desconto maximo permitido condicao especial e maior que desconto

        If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
            If Not Trim(lbl_Desconto_especial.Text) = "" Then


                If CDbl(lbl_Desconto_especial.Text) > 0 And txt_PrDesconto_Item.Text <= CDbl(lbl_Desconto_especial.Text) Then

                    Exit Sub

                End If
            End If
        End If

        ' A user limit of zero or less means no limit. Example: limit 10 and item 12 prompts for
        ' authorization, while an item discount of 8 passes without a prompt.
        If Pr_Maximo_Desconto_Usuario > 0 Then

            If CDbl(txt_PrDesconto_Item.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbCrLf & vbCrLf & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then

                    ' The suffix _Desconto_Maximo in frm_Chamou is what the authorization form
                    ' receives as the caller, which separates this request from the payment-method
                    ' checks that pass Me.Name alone.
                    Variaveis.frm_Chamou = Me.Name & "_Desconto_Maximo"

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)

                        Exit Sub

                    Else

                        ' If permission is given, the error mark on the discount box is cleared.
                        ' If it is refused, or the user answers No, the mark is set, but the
                        ' entered discount is kept.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", ErrorIconAlignment.MiddleLeft)

                    End If
                Else

                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when at least one grid row has a material that is not authorized for the
    ''' portfolio in txt_Carteira. Every such row is listed in a single message. If an exception is
    ''' caught, the function ends without a Return and gives False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            Dim itensNaoAutoizados As String = "Carteira não autorizada para materiais na lista." + vbCrLf
            Dim configAutorizacaoCarteiraIncorreta = False

            Dim agora = Busca_DataHora_Servidor(1)

            For i = 0 To dgv_Detalhamento.RowCount - 1

                If Not X_Carteira_Autorizada_Material(Me, dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value, txt_Carteira.Text) Then

                    ' Each unauthorized row adds one line with its item code, material code and
                    ' description, so all problem rows are reported together.
                    itensNaoAutoizados += " Item: " & dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value & " Cód Material: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value & " Material: " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbCrLf
                    configAutorizacaoCarteiraIncorreta = True

                End If
            Next

            If configAutorizacaoCarteiraIncorreta Then

                MsgBox(itensNaoAutoizados, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Carteira não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)

            End If

            Return configAutorizacaoCarteiraIncorreta

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function
    ''' <summary>
    ''' Works like the portfolio check, but tests each material against the payment method in
    ''' txt_FrPagto. It returns True when any material is not authorized.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            Dim itensNaoAutoizados As String = "Forma de Pagamento não autorizada para materiais na lista." + vbCrLf
            Dim configAutorizacaoFrPgtoIncorreta = False

            Dim agora = Busca_DataHora_Servidor(1)

            For i = 0 To dgv_Detalhamento.RowCount - 1

                If Not X_Forma_Pagamento_Autorizada_Material(Me, dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value, txt_FrPagto.Text) Then

                    itensNaoAutoizados += " Item: " & dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value & " Cód Material: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value & " Material: " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbCrLf
                    configAutorizacaoFrPgtoIncorreta = True

                End If
            Next

            If configAutorizacaoFrPgtoIncorreta Then

                MsgBox(itensNaoAutoizados, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)

            End If

            Return configAutorizacaoFrPgtoIncorreta

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function
    ''' <summary>
    ''' When controlarLiberacaoDesconto is set, the seller check is skipped and the method returns
    ''' True. Otherwise a refused discount sets the item percentage and value to zero, reformats the
    ''' fields and returns False.
    ''' </summary>
    Public Function Validar_Desconto_Vendedor() As Boolean

        If controlarLiberacaoDesconto Then
            Return True
        End If

        If Not Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto_Item, 0) Then

            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Text = 0
            Formata_Campos()

            Return False

        Else
            Return True

        End If

    End Function

    ''' <summary>
    ''' Reads PR_MAXIMO_DESCONTO for the payment method. A blank method code or a non-numeric result
    ''' becomes 0, which turns the check off. Example: maximum 5 and item 7 shows the message and
    ''' asks for authorization.
    ''' </summary>
    Public Sub Valida_PrDesconto_Forma_Pagamento()

        Dim _Pr_MaximoDesconto_Fr_Pgto As String

        frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."

        Application.DoEvents()

        _Pr_MaximoDesconto_Fr_Pgto = ""

        If IsNumeric(txt_FrPagto.Text) Then
            _Pr_MaximoDesconto_Fr_Pgto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
        End If

        If Not IsNumeric(_Pr_MaximoDesconto_Fr_Pgto) Then _Pr_MaximoDesconto_Fr_Pgto = 0

        If _Pr_MaximoDesconto_Fr_Pgto > 0 Then

            If CDbl(txt_PrDesconto_Item.Text) > CDbl(_Pr_MaximoDesconto_Fr_Pgto) Then

                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Percentual Máximo de Desconto Configurado: " & _Pr_MaximoDesconto_Fr_Pgto, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Variaveis.frm_Chamou = Me.Name

                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' If authorization is refused, both item discount boxes are reset to zero and
                ' focus returns to the percentage box before the fields are reformatted. If it is
                ' given, the entered discount stays.
                If Not X_Autorizou_Credito Then

                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0
                    txt_PrDesconto_Item.Focus()
                    Formata_Campos()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the percentage check, but compares txt_VlDesconto_Item against
    ''' VL_MAXIMO_DESCONTO. Example: maximum 20.00 and item discount 25.00 triggers the
    ''' authorization request.
    ''' </summary>
    Public Sub Valida_VlDesconto_Forma_Pagamento()

        Dim _Vl_MaximoDesconto_Fr_Pgto As String

        frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."

        Application.DoEvents()

        _Vl_MaximoDesconto_Fr_Pgto = ""

        If IsNumeric(txt_FrPagto.Text) Then
            _Vl_MaximoDesconto_Fr_Pgto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
        End If

        If Not IsNumeric(_Vl_MaximoDesconto_Fr_Pgto) Then _Vl_MaximoDesconto_Fr_Pgto = 0

        If _Vl_MaximoDesconto_Fr_Pgto > 0 Then

            If CDbl(txt_VlDesconto_Item.Text) > CDbl(_Vl_MaximoDesconto_Fr_Pgto) Then

                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Valor Máximo de Desconto Configurado: " & _Vl_MaximoDesconto_Fr_Pgto, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Sets X_Verifica_Configuracao_Item before the authorization form opens, so the
                ' flag is already set while that form runs. The percentage check does not set it.
                X_Verifica_Configuracao_Item = True

                Variaveis.frm_Chamou = Me.Name

                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Not X_Autorizou_Credito Then

                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0
                    txt_PrDesconto_Item.Focus()
                    Formata_Campos()

                End If

            End If

        End If

    End Sub

#End Region

End Class
