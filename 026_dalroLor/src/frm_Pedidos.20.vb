' Part of the order form frm_Pedidos: it picks and checks the payment method, handles the two
' freight fields, the issue and delivery dates, the notes, the salesperson and the currency, and
' asks about saving before the form closes or the item detail opens. For a payment method,
' btn_FrPagto_Click opens a lookup. ValidarRegrasFormaPagamento then gets the validation result
' and decides recalcularParcelas, and ExcluirPagamentos and
' Get_Verifica_Percentual_Desconto_FrPagto run after it. State is shared through form fields
' (_validacaoFormaPagamento, recalcularParcelas, X_Alterou_Valores) and through Variaveis globals
' (frm_Nome, Codigo_Pesquisado, txt_DescCampo) that are set before other forms open. A numeric
' lbl_Cod is treated throughout as the sign that the order has already been saved by Gravar(0).
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Linq
Imports ADODB
Imports Factory.Componentes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.TrataRetorno
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.PessoaNegocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI.Forms.Consultas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Vendas.Pedidos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Vendas.VendedorParceiroVenda

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "Funcoes"
    ''' <summary>
    ''' Validates the payment method now in txt_FrPagto and decides whether the order's installments
    ''' will be recalculated. If the order already has items and the user declines the
    ''' recalculation, the previous code and description are restored.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            ' Clears any earlier error on txt_FrPagto first, so a previous rejection is not left
            ' showing when this method decides.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Dim parms As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()
            ' The result is kept in _validacaoFormaPagamento. Its RecalcularParcelas flag decides
            ' below whether the recalculation happens without asking the user.
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(parms)
            ' The current description is saved before it is overwritten, so it can be put back if
            ' the user refuses the change.
            Dim descricaoAnterior As String = lbl_FrPagto.Text
            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao

            ' Counts the item rows of the order numbered in lbl_Cod. With a count of zero, the
            ' block below is skipped and recalcularParcelas keeps whatever value it already had.
            Dim qtdItensPedido As Int32 = Funcoes.retornarValorConsulta(Of Int32)(String.Format("SELECT COUNT(*) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0}", lbl_Cod.Text), 0, False)
            If qtdItensPedido > 0 Then
                ' The question is asked only when the field text differs from
                ' Variaveis.txt_DescCampo and txt_Codigo holds a number.
                If Variaveis.txt_DescCampo <> txt_FrPagto.Text Then
                    If (IsNumeric(txt_Codigo.Text)) Then
                        recalcularParcelas = _validacaoFormaPagamento.RecalcularParcelas
                        ' When the validator does not force a recalculation, the user decides.
                        ' DefaultButton2 makes No the default, so pressing Enter declines.
                        If (recalcularParcelas = False) Then
                            recalcularParcelas = (MsgBox("Parcelas serão recalculadas, confirmar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes)
                        End If
                    End If
                End If

                ' Example: validator returns False, user answers No and txt_Codigo is numeric, so
                ' the old code and description return. If txt_Codigo is not numeric,
                ' recalcularParcelas is forced to True instead.
                If recalcularParcelas = False AndAlso IsNumeric(txt_Codigo.Text) Then
                    txt_FrPagto.Text = Variaveis.txt_DescCampo
                    lbl_FrPagto.Text = descricaoAnterior
                Else
                    recalcularParcelas = True
                End If
            End If
        Catch ex As Exception
            ' Rethrown unchanged so that the caller's handler for ValidarFormaPagamentoExcecao can
            ' show the message to the user.
            Throw
        End Try
    End Sub

#End Region

#Region "Acoes_Botoes"

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Opens the payment method lookup. A numeric customer code is required first, and without one
    ''' the lookup never opens.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            If IsNumeric(txt_Cliente.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Variaveis.frm_Nome is set to this form's name plus "_FrPagto" before the lookup
            ' opens.
            Variaveis.frm_Nome = Name + "_FrPagto"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            ' Runs only when the lookup left a value. Validation comes first because it may revert
            ' txt_FrPagto before the payments are removed and the discount is checked again.
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
                ExcluirPagamentos()
                Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            End If
        Catch ex As ValidarFormaPagamentoExcecao
            Dim exception = DirectCast(ex, ValidarFormaPagamentoExcecao)
            MsgBox(exception.Message, MsgBoxStyle.Information, "Mivorio Empresarial")

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the payment method registration form. When txt_FrPagto is numeric, its code is passed
    ''' through Variaveis.Codigo_Pesquisado.
    ''' </summary>
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then
            Variaveis.Codigo_Pesquisado = txt_FrPagto.Text
        End If
        Procedures.CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    ''' <summary>
    ''' Applies only to users whose permission record has X_Alterar set. A disabled btn_Editar is
    ''' what triggers the save question. Cancel, or Yes followed by a failed minimum-order check,
    ''' keeps the form open.
    ''' </summary>
    Private Sub frm_Pedidos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            If Not Verifica_Minimo_Pedido() Then
                                e.Cancel = True
                                Exit Sub
                            End If
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' The form is disposed here only when the whole MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' This assignment replaces any earlier e.Cancel value. After Yes or No, the form
                ' closes or stays open based on Funcoes.Verifica_ErrorProvider for this form. On
                ' No, the error provider is cleared before this check.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#Region "Frete"

    Private Sub txt_VlFrete_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete.GotFocus
        Procedures.ComFocus(Me, txt_VlFrete, "Valor do Frete da Nota Fiscal.", 0)
    End Sub

    ''' <summary>
    ''' e.Handled takes the result of Verifica_Items, and the typed character is passed through
    ''' NumerosD together with the text of the active control.
    ''' </summary>
    Private Sub txt_VlFrete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete.LostFocus
        Procedures.SemFocus(Me, txt_VlFrete, 1)
    End Sub

    ''' <summary>
    ''' If the text still equals Variaveis.txt_DescCampo, nothing is reformatted. Any other value
    ''' goes through Formata_Campos.
    ''' </summary>
    Private Sub txt_VlFrete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete.Validating
        Try
            If txt_VlFrete.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every text change sets X_Alterou_Valores, whether it comes from typing or from code that
    ''' fills the field.
    ''' </summary>
    Private Sub txt_VlFrete_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

#Region "Frete_FOB"

    Private Sub txtValorFreteFOB_GotFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.GotFocus
        Procedures.ComFocus(Me, txtValorFreteFOB, "Valor do Frete FOB.", 0)
    End Sub

    ''' <summary>
    ''' Follows the same rules as txt_VlFrete_KeyPress: Verifica_Itens sets e.Handled and NumerosD
    ''' filters the character.
    ''' </summary>
    Private Sub txtValorFreteFOB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorFreteFOB.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txtValorFreteFOB_LostFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.LostFocus
        Procedures.SemFocus(Me, txtValorFreteFOB, 1)
    End Sub

    ''' <summary>
    ''' Follows the same rule as the freight value: an unchanged value is skipped and any other
    ''' value is reformatted by Formata_Campos.
    ''' </summary>
    Private Sub txtValorFreteFOB_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorFreteFOB.Validating
        Try
            If txtValorFreteFOB.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the FOB freight also sets X_Alterou_Valores, the same flag the freight value
    ''' sets.
    ''' </summary>
    Private Sub txtValorFreteFOB_TextChanged(sender As Object, e As EventArgs) Handles txtValorFreteFOB.TextChanged
        X_Alterou_Valores = True
    End Sub


#End Region

    ''' <summary>
    ''' Opens the item detail form for this order. A blocked record stops it at once. An order not
    ''' yet saved is saved first, and the method stops if lbl_Cod is still not numeric, because the
    ''' save did not produce an order number.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
        Try
            If Procedures.Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then
                Exit Sub
            End If
            Funcoes.ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)

            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' An order that is already saved and in edit mode, with X_ALTERAR permission, is
                ' saved only if the user answers Yes. Either way, the detail form opens
                ' afterwards.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            Procedures.Centra_Detalhamento(frm_Pedidos_Itens, 1)

            ' The order number is placed in Codigo_Pesquisado just before Localizar runs. This
            ' happens after frm_Pedidos_Itens has been opened.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Me.Localizar()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Procedures.SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    ''' <summary>
    ''' Every key is passed through Numeros before the field accepts it.
    ''' </summary>
    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date shows an error but does not hold the focus. A date that Format_Data rejects
    ''' cancels the focus change. Whitespace-only text skips Format_Data and goes straight to
    ''' ValidarDataEntrega.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Get_Cotacao_Moeda runs only when ValidarDataEntrega accepts the pair of dates.
            If Not Funcoes.ValidarDataEntrega(txt_DtEmissao, txt_DtEntrega) Then
                Exit Sub
            End If
            Get_Cotacao_Moeda()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.GotFocus
        Procedures.ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.LostFocus
        Procedures.SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same steps as the issue date, except that the result of ValidarDataEntrega is
    ''' ignored and no exchange quote is fetched.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            If txt_DtEntrega.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            Funcoes.ValidarDataEntrega(txt_DtEmissao, txt_DtEntrega)


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Procedures.ComFocus(Me, txt_OBS, "Observação Padrão.", 1)
    End Sub

    Private Sub txt_Obs_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the message lookup through
    ''' btn_Mensagens_Click.
    ''' </summary>
    Private Sub txt_ObsSped_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Me.btn_Mensagens_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Observacoes_Internas_GotFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Internas.GotFocus
        Procedures.ComFocus(Me, txt_Observacoes_Internas, "Observações Internas.", 0)
    End Sub

    Private Sub txt_Observacoes_Internas_LostFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Internas.LostFocus
        Procedures.SemFocus(Me, txt_Observacoes_Internas, 1)
    End Sub

    ''' <summary>
    ''' Enter saves the order and can lead into item entry. Any key with Control held matches the
    ''' first, empty branch, so Ctrl+Enter does none of this.
    ''' </summary>
    Private Sub txt_Observacoes_Internas_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Observacoes_Internas.KeyDown
        Try
            If e.Modifiers = Keys.Control Then

            ElseIf e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops Enter from reaching the text box.
                e.SuppressKeyPress = True
                ' A new order is saved only after Verifica_Minimo_Pedido passes. If lbl_Cod is
                ' still not numeric after Gravar, the method stops.
                If Not IsNumeric(lbl_Cod.Text) Then
                    If Not Verifica_Minimo_Pedido() Then Exit Sub

                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            ' An existing order in edit mode is saved only on Yes, which is not
                            ' the default button, and only after the minimum-order check.
                            If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                                If Not Verifica_Minimo_Pedido() Then Exit Sub
                                Gravar(0)
                            End If
                        End If
                    End If
                End If
                ' The offer to enter items depends only on btn_Salvar being disabled. It is
                ' checked after any save above has run.
                If btn_Salvar.Enabled = False Then
                    If (MsgBox("Deseja Informar os Itens?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                        Me.btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Procedures.ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Procedures.SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the salesperson lookup.
    ''' </summary>
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Me.btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This call runs first for any text, even an empty one. It runs again below once a salesperson
    ''' is found.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try
            ' An empty code or a non-numeric code shows the required-field error and clears the
            ' name, but does not hold the focus. Only a numeric code that is not found cancels the
            ' focus change.
            If txt_Vendedor.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status text appear before the query blocks the UI thread.
                Application.DoEvents()
                Dim Cn_Pesquisa As New Recordset
                With Cn_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives ADO a real RecordCount, which the check below
                    ' relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim Cm_SQL As String
                ' Looks for a salesperson marked X_VENDEDOR = 1 whose DS_FILIAIS_ACESSO is null,
                ' equals the branch, or contains it in a semicolon list. For branch 3, the lists
                ' "1;3;5", "3;7" and "5;3" all match, but "13;5" does not. The filter from
                ' Get_Filtro_Entidade_Filial is added at the end.
                Cm_SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " + txt_Vendedor.Text + " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" + CStr(Variaveis.Codigo_Filial) + "' OR DS_FILIAIS_ACESSO LIKE '%;" + CStr(Variaveis.Codigo_Filial) + ";%' OR DS_FILIAIS_ACESSO LIKE '" + CStr(Variaveis.Codigo_Filial) + ";%' OR DS_FILIAIS_ACESSO LIKE '%;" + CStr(Variaveis.Codigo_Filial) + "')" & Funcoes.Get_Filtro_Entidade_Filial(Me)
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Cn_Pesquisa, Cm_SQL)
                Cm_SQL = String.Empty
                If Cn_Pesquisa.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = Cn_Pesquisa.Fields("DS_ENTIDADE").Value
                    Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
                    Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed and released on both the found and not-found paths.
                Cn_Pesquisa.Close()
                Cn_Pesquisa = Nothing
            Else
                lbl_Vendedor.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared entity lookup, renamed to a salesperson search and tagged through
    ''' Variaveis.frm_Nome.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            Variaveis.frm_Nome = Name + "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Procedures.ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Procedures.SemFocus(Me, txt_Moeda, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the currency lookup.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Me.btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the salesperson, the currency can be empty or non-numeric. That clears the
    ''' description and the error without cancelling. A numeric code that is not found cancels the
    ''' focus change.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()
                Dim Cn_Pesquisa As New Recordset
                With Cn_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim Cm_SQL As String
                Cm_SQL = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " + txt_Moeda.Text
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Cn_Pesquisa, Cm_SQL)
                Cm_SQL = String.Empty
                If Cn_Pesquisa.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = Cn_Pesquisa.Fields("DS_MOEDA").Value
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    ' The exchange quote is refreshed only after a currency is found, once its
                    ' description and error state have been updated.
                    Get_Cotacao_Moeda()
                End If
                Cn_Pesquisa.Close()
                Cn_Pesquisa = Nothing
            Else
                lbl_Moeda.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


#End Region

End Class
