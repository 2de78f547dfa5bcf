' Event handlers for the item-entry and detail areas of the form; they share the form's fields,
' the open connection CnBanco and helper routines from Funcoes. Validating a quantity formats the
' fields, recomputes the item total, checks stock, derives the discount value and reads unit
' weights and sales packaging to fill gross and net weight. The packaging-type code is looked up
' in SEL_TIPO_EMBALAGEM, or a search form opens from a key or the button. The item grid loads a
' row for editing on double-click, or deletes a product or service with its dependent rows, then
' recalculates payments, renumbers items and reloads grid and totals. Tab clicks either save
' through Gravar or load customer data on demand, and every handler reports exceptions through
' Trata_Erros with its own method name.
Imports ADODB
Imports System.ComponentModel

Imports Mivorio.Empresarial.Entities
Imports System.Resources
Imports Mivorio.Empresarial.Funcoes_Comuns
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Mensagens
Imports Mivorio.Empresarial.Util
Imports Mivorio.Empresarial.Xml
Imports MRG.Controls.UI
Imports Mivorio.PequenasEmpresas
Imports Mivorio.Empresarial.DataAccess
Imports System.Data.Linq.SqlClient
Imports Mivorio.Empresarial

Imports Mivorio.Empresarial.Core
Imports Mivorio.Empresarial.IntegracaoApiPE.Servicos

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes everything that depends on the quantity. The comparisons of Text with 0 convert
    ''' the text to a number at run time, so non-numeric text raises an exception that ends in the
    ''' Catch below.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try
            ' The box still holds the txt_DescCampo text, so there is no quantity to validate yet.
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ' Runs before the stock and discount steps so that ed_VlTotal already reflects the new
            ' quantity when the discount is derived from it.
            CalculaValorTotalItemValorMetragem()

            If txt_NrQuantidade.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The stock check runs only for a positive quantity, a numeric product code and
            ' X_Valida_Estoque set; the quantity is passed as text with seven decimals. On failure
            ' the error goes on the lot box and the handler leaves before the discount and weights
            ' are recalculated, without setting e.Cancel.
            If (txt_NrQuantidade.Text > 0 AndAlso IsNumeric(txt_Produto.Text) AndAlso X_Valida_Estoque AndAlso Not Funcoes.Verifica_Estoque_Material(CLng(txt_CME.Text), CLng(txt_Produto.Text), Codigo_Filial, Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), txt_Lote.Text, txt_Almoxarifado.Text, True, False, txt_Codigo.Text, False)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Quantidade Solicitada Indisponível no Lote.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            'Calcula o Valor do Desconto
            If txt_PrDesconto_Produto.Text > 0 Then
                ' Example: total 200 and 5 percent give 200 * (5 / 100) = 10. A total of zero or
                ' less resets both the value and the percentage to 0.
                If ed_VlTotal.Text > 0 Then
                    txt_VlDesconto.Text = (ed_VlTotal.Text * (txt_PrDesconto_Produto.Text / 100))
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto_Produto.Text = 0
                End If
            End If

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Calculando Peso Liquido/Bruto."
                ' Lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Sql As String
                Dim TbBusca_Pel = New ADODB.Recordset
                With TbBusca_Pel
                    ' A client-side cursor gives a real RecordCount, which the check below depends
                    ' on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The same text is matched either as material code or as barcode; services and
                ' inactive materials are excluded.
                Sql = "SELECT NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_EMBALAGEM_VENDA FROM DBO.SEL_MATERIAIS " &
                  "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = ? OR CD_CODBARRA = ?) AND (X_ATIVO = 1)"

                Dim CmdBusca_Pel As New ADODB.Command
                With CmdBusca_Pel
                    .ActiveConnection = CnBanco
                    .CommandText = Sql
                    .CommandType = ADODB.CommandTypeEnum.adCmdText
                    ' The ADO parameters are positional, so their order must match the two
                    ' question marks in the query.
                    .Parameters.Append(.CreateParameter("CD_MATERIAL", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(txt_Produto.Text)))
                    ' The variable-length parameter's size follows the text length, with Math.Max
                    ' keeping it at least 1 so a zero size is never passed.
                    .Parameters.Append(.CreateParameter("CD_CODBARRA", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, txt_Produto.Text.Length), txt_Produto.Text))
                End With

                TbBusca_Pel.Open(CmdBusca_Pel, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                Sql = String.Empty

                If (TbBusca_Pel.RecordCount > 0) Then
                    ' Weights are per unit times quantity; example: quantity 3 and unit gross
                    ' weight 2.5 give 7.5.
                    txt_Peso_Bruto.Text = (CDbl(txt_NrQuantidade.Text) * CDbl(TbBusca_Pel.Fields("NR_PESO_BRUTO").Value))
                    txt_Peso_Liquido.Text = (CDbl(txt_NrQuantidade.Text) * CDbl(TbBusca_Pel.Fields("NR_PESO_LIQUIDO").Value))
                    Dim EmbalagemVenda As Double = TbBusca_Pel.Fields("NR_EMBALAGEM_VENDA").Value
                    ' A packaging of zero or less disables the check. Example: packaging 6 and
                    ' quantity 10 is not a multiple, so a suggestion is requested and the quantity
                    ' box gets an error icon, but validation is not cancelled.
                    If EmbalagemVenda > 0 AndAlso Not Funcoes.QuantidadeEhMultiploDaEmbalagem(EmbalagemVenda, CDbl(txt_NrQuantidade.Text)) Then
                        Funcoes.SugerirQuantidadeMultiplas(EmbalagemVenda, CDbl(txt_NrQuantidade.Text))
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "Quantidade informada está fora da embalagem de venda", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                End If
                Finally
                ' Closes the recordset even when a field conversion above throws.
                TbBusca_Pel.Close()
                End Try
                TbBusca_Pel = Nothing
            End If


            ' Second formatting pass so the discount and weights written above are shown in the
            ' field formats.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name, read by reflection, tells which event failed in the error report.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Shared by both total boxes; sender identifies which one received focus.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.GotFocus, ed_VlTotal_Liquido_Item.GotFocus
        Call ComFocus(Me, sender, "Valor Total do Produtos.", 0)
    End Sub
    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_VlTotal.KeyPress, ed_VlTotal_Liquido_Item.KeyPress

        ' Funcoes.NumerosD receives the key code and the active control's current text, and the
        ' code it returns replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.LostFocus, ed_VlTotal_Liquido_Item.LostFocus
        Call SemFocus(Me, sender, 1)
    End Sub
    Private Sub txt_VlTotal_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ed_VlTotal.Validating, ed_VlTotal_Liquido_Item.Validating
        Try

            ' The sender is cast because this handler serves two boxes.
            If CType(sender, System.Windows.Forms.Control).Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Embalagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.GotFocus
        Call ComFocus(Me, txt_Tipo_Embalagem, "Código do Tipo de Embalagem.", 0)
    End Sub
    Private Sub txt_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown

        Try
            ' Pressing the Cd_Campo_Pesq key opens the same search as the button.
            If (e.KeyCode = Cd_Campo_Pesq) Then
                Call btn_Tipo_Embalagem_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress
        ' Funcoes.Numeros decides which typed characters reach the box by returning the
        ' replacement key code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_Embalagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.LostFocus
        Call SemFocus(Me, txt_Tipo_Embalagem, 1)
    End Sub
    ''' <summary>
    ''' An empty code shows a required-field error without cancelling, a numeric code is looked up
    ''' and an unknown one cancels validation, and any other text clears the label and the error.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating

        Try
            ' Checked before the placeholder test, so an empty box always gets the required-field
            ' message.
            If txt_Tipo_Embalagem.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Código do Tipo de Embalagem é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Tipo_Embalagem.Text = ""
                Exit Sub
            End If

            If txt_Tipo_Embalagem.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                'Pesquisa
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Embalagem."
                Application.DoEvents()

                Dim Sql As String

                Dim TbBusca = New ADODB.Recordset
                With TbBusca
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code is appended to the SQL as text; this branch runs only after IsNumeric
                ' accepted it.
                Sql = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE CD_TIPO_EMBALAGEM = " & txt_Tipo_Embalagem.Text
                Try
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty

                    If TbBusca.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a known code is entered.
                        e.Cancel = True
                    Else
                        lbl_Tipo_Embalagem.Text = TbBusca.Fields("DS_TIPO_EMBALAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    ' The recordset is closed in Finally whether the lookup succeeds or throws.
                    Fechar_Recordset(TbBusca)
                End Try
                TbBusca = Nothing
            Else

                lbl_Tipo_Embalagem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Tipo_Embalagem_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Embalagem.Click
        Try
            ' Variaveis.frm_Nome is shared state; it holds this form's name plus the suffix before
            ' frm_PesqPadrao is opened.
            Variaveis.frm_Nome = Me.Name & "_Tipo_Embalagem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the double-clicked item into the entry fields through Localizar_Itens, then restores
    ''' the grid's scroll position and selection.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            Call Formata_Campos()


            With dgv_Detalhamento
                ' Captured before Localizar_Itens so the same top row can be shown again
                ' afterwards.
                iTopRow = .FirstDisplayedScrollingRowIndex

                ' An empty grid has no CurrentRow; leaving here still runs the Finally that clears
                ' AcaoLocalizar.
                If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

                txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                ' AcaoLocalizar is true only while Localizar_Itens runs; the Finally resets it
                ' even after an exception.
                AcaoLocalizar = True

                Call Localizar_Itens()

                .FirstDisplayedScrollingRowIndex = iTopRow
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            AcaoLocalizar = False
        End Try
    End Sub
    ''' <summary>
    ''' Handles the grid's delete button. A product removes its commission, technical-information,
    ''' item and delivery-control rows, and a service removes its TBL_PEDIDOS_SERVICOS row.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            ' Deletion is skipped while btn_Editar is enabled.
            If btn_Editar.Enabled Then Exit Sub 'Somente Excluir em modo de edição

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub 'não executar se o grid estiver vazio

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()


            ' Clicks on any other column only reset the status text.
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_PRODUTO" Then
                ' TbPermissoes must already be open with the X_EXCLUIR field for the current user.
                If TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                    MsgBox("Usuário sem Permissão para Excluir Dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' X_SERVICO of the material picks which table the row is removed from.
                Dim IsServico As Boolean = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value, "", "")

                If IsServico = False Then

                    ' Cells(2) supplies the name in the prompt and Cells(0) the item code in the
                    ' deletes, so those grid columns must keep their positions.
                    If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                    ' Only for products: the header discount in TBL_PEDIDOS is zeroed and
                    ' TbPedidos is requeried so the open recordset shows the change.
                    If IsNumeric(lbl_Cod.Text) Then
                        With CnBanco
                            .Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = " & lbl_Cod.Text)
                            txt_VlDesconto.Text = "0,00"
                            TbPedidos.Requery()
                        End With
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Pedido."
                    Application.DoEvents()

                    With CnBanco
                        ' Rows keyed by the same order and item code are removed before the item
                        ' row itself.
                        .Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM_PEDIDO = " & dgv_Detalhamento.CurrentRow.Cells(0).Value)
                        .Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value & ")")
                        .Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value)
                        ' Runs after the item delete because it removes every volume no longer
                        ' referenced by any remaining item row.
                        .Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_VOLUMES WHERE CD_ID NOT IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_ID_VOLUME IS NOT NULL)")
                    End With
                    Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & lbl_Cod.Text & " and  CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value & ")")

                    ' Reloads LotesIndisponiveis so the removed quantity is no longer counted
                    ' against its lot.
                    CarregarLotesQuantidadeIndisponivel(txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)
                    _pedidoServico.ValidarDescontoQuantidadeSubGrupo(lbl_Cod.Text, CInt(dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value))
                Else
                    If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Serviço do Pedido."
                    Application.DoEvents()
                    With CnBanco
                        ' The service branch leaves the header discount untouched.
                        .Execute("DELETE FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value)
                    End With
                End If

                ' Payments are recalculated after either kind of deletion.
                Call RecalcularPagamentos()

                ' Moves the remembered row back because one row was removed.
                Linha_Atual = Linha_Atual - 1


                ' Both tables are renumbered for this record, whichever kind of row was removed.
                ReordenarCodigoItens("TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {lbl_Cod.Text}")
                ReordenarCodigoItens("TBL_PEDIDOS_SERVICOS", $"CD_PEDIDO = {lbl_Cod.Text}")


            Else
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If


            ' Reloads grid and totals from the database, then Novo_Itens(2) prepares the entry
            ' fields for the next item.
            Call Carrega_Grid_Itens()
            Call Carrega_Totais_NF()
            Call Novo_Itens(2)

            ' Focus is given only when the product box is enabled.
            If txt_Produto.Enabled Then txt_Produto.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub lkb_Historico_Financeiro_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Historico_Financeiro.LinkClicked
        ' The history form opens only for a numeric customer code; Variaveis.frm_Chamou records
        ' this form as the caller.
        If IsNumeric(txt_Cliente.Text) Then
            Variaveis.frm_Chamou = Me.Name
            Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
        End If
    End Sub
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        Try
            ' Tabs are matched by caption text, so renaming a tab silently disables its branch.
            Select Case tab_Principal.SelectedTab.Text
                Case "Lançamento de Itens do Pedido"
                    ' Switching to the item-entry tab saves first through Gravar(0).
                    Call Gravar(0)
                Case "Fechamento"

                Case Else

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub tab_Detalhes_Click(sender As Object, e As EventArgs) Handles tab_Detalhes.Click
        Try
            ' Each detail tab loads its data only when clicked.
            Select Case tab_Detalhes.SelectedTab.Text
                Case "Últimos Pedidos Produto"
                    Call Carrega_Grid_Ultima_Venda(txt_Cliente.Text)
                Case "Últimos Pedidos do Cliente"
                    Call Pesquisar_Pedidos_Clientes()
                Case "Observações"
                    If IsNumeric(txt_Cliente.Text) Then
                        ' Both values come from TBL_ENTIDADES; a non-numeric customer code clears
                        ' the boxes instead.
                        ed_Comentarios.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_COMENTARIO", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
                        ed_OBSCliente.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
                    Else
                        ed_Comentarios.Text = ""
                        ed_OBSCliente.Text = ""
                    End If
                Case "Contas Receber"
                    Contas_AReceber(txt_Cliente.Text)
                Case "Limite Crédito"
                    'Pegar o saldo disponível do cliente
                    Call Carrega_Grid_Limite_Credito(txt_Cliente.Text)
                    If IsNumeric(txt_Cliente.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Limite de Crédito."
                        Application.DoEvents()

                        'Pegar o limite básico da entidade
                        ed_VlLimite_Credito.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_LIMITE", "SEL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")


                        ' Keeps the text after the marker. Example: "Limite 1.000,00 Saldo :
                        ' 250,00" gives " 250,00" in Array(1); without the marker the balance box
                        ' keeps its previous value.
                        Dim Array() As String = Split(Funcoes.Get_Limite_Credito_Extenso(txt_Cliente.Text), "Saldo :")

                        If Array.Length > 1 Then
                            ed_VlSaldo_Limite_Credito.Text = Array(1)
                        End If
                    Else
                        ' Without a numeric customer code both amounts show zero.
                        ed_VlLimite_Credito.Text = "0,00"
                        ed_VlSaldo_Limite_Credito.Text = "0,00"
                    End If

                Case Else

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Agenda_Click(sender As Object, e As EventArgs) Handles btn_Agenda.Click
        ' The agenda opens only for a numeric code in lbl_Cod, after Variaveis.frm_Nome is set to
        ' this form.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 0)
        End If
    End Sub
    Private Sub btn_NovaAnotacaoAgenda_Click(sender As Object, e As EventArgs) Handles btn_NovaAnotacaoAgenda.Click
        ' Same precondition as the agenda button; opens the detail form for a new agenda entry.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Agenda_Compromissos_Itens, 0)
        End If
    End Sub
End Class
