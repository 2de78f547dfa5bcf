' Handles the header fields and item actions of the quick order form. The price table code goes
' through a key filter, can open a search form by key or button, and on validation is checked
' against active rows in TBL_TABELA_PRECOS. Link labels open the related registration forms and
' pass the typed code through shared variables such as frm_Nome, frm_Chamou and Codigo_Pesquisado.
' Multiple item deletion is blocked while a sales invoice is linked to the order; otherwise the
' order is reloaded afterwards. Helper checks test each grid material against the chosen carteira
' and payment method, and limit discounts to the payment method's configured maximums.
Imports System.ComponentModel
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios.Mensagem.Enum

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Campos CabeÇalho"

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' The key code configured in Cd_Campo_Pesq reuses the button handler, so the keyboard
            ' and the button open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' Every typed character is replaced by the character whose code Numeros returns for it, so
        ' this filter decides what can reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            ' When the field holds the txt_DescCampo text, validation stops here and leaves the
            ' label and error icon unchanged.
            If txt_Tabela_Preco.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Non-numeric text, including an empty field, clears the description and the error and
            ' does not cancel, so focus can leave the field.
            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim v_Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim vSql As String
                With v_Rst
                    .ActiveConnection = CnBanco ' Passa a conexao ao recordset
                    ' A client-side cursor makes RecordCount reliable in ADO, and the check below
                    ' depends on it.
                    .CursorLocation = CursorLocationEnum.adUseClient ' tipo de cursor

                    ' Only active tables (X_ATIVO = 1) match, so an inactive code is reported the
                    ' same way as a missing one.
                    vSql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, v_Rst, vSql)
                    vSql = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the validation keeps focus in the field until a valid code is
                        ' entered or the field is cleared.
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco_Cabecalho.Text = .Fields("DS_TABELA_PRECO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed before its reference is dropped, so the cursor does
                    ' not stay open on the connection.
                    .Close()
                    v_Rst = Nothing
                End With
            Else
                lbl_Tabela_Preco_Cabecalho.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            ' The form name is placed in the shared frm_Nome before the search form opens.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        ' Each link handler sets frm_Nome to "CHAMOU_CADASTRO" and copies a numeric code into
        ' Codigo_Pesquisado. When the text is not numeric, Codigo_Pesquisado keeps whatever value
        ' it already held.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Filial.Text) Then
            Codigo_Pesquisado = CLng(ed_Filial.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = CLng(txt_Produto.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Materiais, 0)
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Lote.Text) Then
            Codigo_Pesquisado = CLng(txt_Lote.Text)
        End If
        ' The current error text is saved before the modal form opens, so it can be restored if
        ' the field comes back with the txt_DescCampo text.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))
        ' The form opens modally, so the checks below run only after the lots form closes.
        CentraMDIFilho_Modal(frm_Lotes)
        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Lote.Text) Then
            Dim e1 As New CancelEventArgs
            ' Validation is rerun with a fresh CancelEventArgs so the description and error icon
            ' follow the returned code. Its Cancel result is ignored, and focus is then put back
            ' on the field.
            txt_Lote_Validating(Me, e1)
            txt_Lote.Focus()
        End If
    End Sub

    Private Sub lkb_Almoxarifado_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Almoxarifado.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Almoxarifado.Text) Then
            Codigo_Pesquisado = CLng(txt_Almoxarifado.Text)
        End If
        ' Same sequence as the lot link: save the error text, open the form modally, then restore
        ' the error or revalidate depending on what the field holds.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Almoxarifado))
        CentraMDIFilho_Modal(frm_Materiais_Almoxarifado)
        If txt_Almoxarifado.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Almoxarifado.Text) Then
            Dim e1 As New CancelEventArgs
            txt_Almoxarifado_Validating(Me, e1)
            txt_Almoxarifado.Focus()
        End If
    End Sub

    Private Sub lkb_Entidade_Venda_Ordem_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Entidade_Venda_Ordem.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then
            Codigo_Pesquisado = CLng(txt_Entidade_Venda_Ordem.Text)
        End If
        Get_Tela_Padrao(0)
    End Sub

    Private Sub lkb_Tipo_Embalagem_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tipo_Embalagem.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Tipo_Embalagem.Text) Then
            Codigo_Pesquisado = CLng(txt_Tipo_Embalagem.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Tipo_Embalagem, 0)
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = CLng(txt_Vendedor.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = CLng(txt_Carteira.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Moeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) Then
            Codigo_Pesquisado = CLng(txt_Moeda.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    Private Sub lkb_Transportador_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Transportador.Text) Then
            Codigo_Pesquisado = CLng(txt_Transportador.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub

    Private Sub lkb_Obra_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) Then
            Codigo_Pesquisado = CLng(txt_Obra.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub

    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' The price table link also records this form in frm_Chamou, but it opens the form through
        ' CentraMDIFilho and does not revalidate afterwards.
        frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) Then
            Codigo_Pesquisado = CLng(txt_Tabela_Preco.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

    Private Sub lkb_Tipo_Pedido_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tipo_Pedido.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Tipo_Pedido.Text) Then
            Codigo_Pesquisado = CLng(txt_Tipo_Pedido.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Tipo_Pedido, 0)
    End Sub

#End Region

#Region "Campos Detalhamento"

#End Region

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' The key named by Busca_Descricao_Tecla(Cd_Excluir) is sent in braces (SendKeys
            ' syntax for named keys), so single-item deletion goes through the form's keyboard
            ' handling instead of separate code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
            Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            ' Nothing happens until an order is loaded, that is, until lbl_Cod holds a number.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            ' A numeric CD_LANCAMENTO found in TBL_NOTAS_FATURAMENTO for this order means a sales
            ' invoice is linked, and that number is shown in the message.
            Dim vSql As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO",
                                                    "TBL_NOTAS_FATURAMENTO", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
            If IsNumeric(vSql) Then
                MsgBox("Existe Nota Fiscal de Venda Vinculada ao Pedido Atual!" & vbCrLf &
                       "Impossível Excluir Itens." & vbCrLf &
                       "Lançamento de Venda Vinculado: " & vSql, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Nome = Me.Name
            ' Control returns here only after the multiple-deletion form closes, and the reload
            ' steps below depend on that.
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            CarregarLotesQuantidadeIndisponivel(txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)

            ' The grid is reloaded before items and services are renumbered and before totals are
            ' recomputed, so the totals read the remaining rows.
            Carrega_Grid_Itens()
            ReordenarCodigoItens("TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {lbl_Cod.Text}")
            ReordenarCodigoItens("TBL_PEDIDOS_SERVICOS", $"CD_PEDIDO = {lbl_Cod.Text}")
            Carrega_Totais_Itens()
            ' Codigo_Pesquisado is set to this order before the discount recalculation and
            ' Localizar, so the order is looked up again with its new state.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Me._pedidoServico.RecalcularDescontoQuantidadeSubGrupoItensNota(CInt(lbl_Cod.Text))
            Localizar()
            Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when at least one grid material is not authorized for the carteira, so True
    ''' means failure. If an exception is handled, the function ends without Return and gives False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            Dim v_Erro As Boolean = False
            Busca_DataHora_Servidor(1)
            Dim vSql As String = "Carteira não autorizada para materiais na lista." & vbCrLf
            ' Each failing row adds one line to the message. Example: with three items where only
            ' item 2 fails, the header is followed by one line for item 2, and the function
            ' returns True.
            For i = 0 To dgv_Detalhamento.RowCount - 1
                If Not X_Carteira_Autorizada_Material(Me, dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value,
                                                      txt_Carteira.Text) Then
                    vSql += " Item: " & dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value &
                            " Cód Material: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value &
                            " Material: " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbCrLf
                    v_Erro = True
                End If
            Next
            ' The message and error icon are shown only once, after all rows have been checked, so
            ' every failing item is listed together.
            If v_Erro Then
                MsgBox(vSql, vbInformation + vbOKOnly, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If

            Return v_Erro
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Same check as the carteira version, using the payment method: True means at least one
    ''' material is not authorized, and the error icon goes on txt_FrPagto.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            Dim v_Erro As Boolean = False
            Busca_DataHora_Servidor(1)
            Dim vSql As String = "Forma de Pagamento não autorizada para materiais na lista." & vbCrLf
            For i = 0 To dgv_Detalhamento.RowCount - 1
                If Not X_Forma_Pagamento_Autorizada_Material(Me, dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value,
                                                             txt_FrPagto.Text) Then
                    vSql += " Item: " & dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value &
                            " Cód Material: " & dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value &
                            " Material: " & dgv_Detalhamento.Rows(i).Cells("DS_MATERIAL").Value & vbCrLf
                    v_Erro = True
                End If
            Next

            If v_Erro Then
                MsgBox(vSql, vbInformation + vbOKOnly, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If

            Return v_Erro
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' If Verifica_Desconto_Vendedor rejects the discount, both the percentage and value fields are
    ''' reset to 0 and reformatted before False is returned. No return type is declared, so the
    ''' Boolean comes back as Object.
    ''' </summary>
    Function Validar_Desconto_Vendedor()
        If Not Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto_Produto, 0) Then
            txt_PrDesconto_Produto.Text = CInt(0)
            txt_VlDesconto_Produto.Text = CInt(0)
            Formata_Campos()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The maximum percentage is looked up only when the payment code parses as a Long. Otherwise
    ''' vSql stays empty, becomes 0 below, and 0 means no limit is enforced.
    ''' </summary>
    Sub Valida_PrDesconto_Forma_Pagamento()
        Dim vSql As String = ""
        Dim cdFormaPagamento As Long
        If Long.TryParse(Trim(txt_FrPagto.Text), cdFormaPagamento) Then
            vSql = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO",
                                      "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & cdFormaPagamento.ToString(), "", "")
        End If
        If Not IsNumeric(vSql) Then vSql = 0

        ' Example: a configured maximum of 10 and an entered 12 open the credit authorization
        ' form. If X_Autorizou_Credito is false afterwards, both discount fields are reset to 0.
        If vSql > 0 Then
            If CDbl(txt_PrDesconto_Produto.Text) > CDbl(vSql) Then
                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf &
                       "Percentual Máximo de Desconto Configurado: " & vSql, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The "_Desconto" suffix on frm_Chamou tells this call apart from the value check,
                ' which sets frm_Chamou to the plain form name.
                frm_Chamou = Me.Name & "_Desconto"
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If Not X_Autorizou_Credito Then
                    txt_PrDesconto_Produto.Text = CInt(0)
                    txt_VlDesconto_Produto.Text = CInt(0)
                    txt_PrDesconto_Produto.Focus()
                    Formata_Campos()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the percentage check, but uses VL_MAXIMO_DESCONTO and the discount value field. An
    ''' unparsable payment code or a maximum of 0 skips the check.
    ''' </summary>
    Sub Valida_VlDesconto_Forma_Pagamento()
        Dim vSql As String = ""
        Dim cdFormaPagamento As Long
        If Long.TryParse(Trim(txt_FrPagto.Text), cdFormaPagamento) Then
            vSql = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO",
                                      "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & cdFormaPagamento.ToString(), "", "")
        End If
        If Not IsNumeric(vSql) Then vSql = 0

        If vSql > 0 Then
            If CDbl(txt_VlDesconto_Produto.Text) > CDbl(vSql) Then
                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf &
                       "Valor Máximo de Desconto Configurado: " & vSql, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Only the value check sets X_Verifica_Configuracao_Item before opening the
                ' authorization form.
                X_Verifica_Configuracao_Item = True
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                ' A refused authorization resets both discount fields, not only the value, and
                ' focus goes to the percentage field.
                If Not X_Autorizou_Credito Then
                    txt_PrDesconto_Produto.Text = CInt(0)
                    txt_VlDesconto_Produto.Text = CInt(0)
                    txt_PrDesconto_Produto.Focus()
                    Formata_Campos()
                End If
            End If
        End If
    End Sub

End Class
