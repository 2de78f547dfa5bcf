' Part of the simplified billing-invoice form. It switches the item-entry panel on and off,
' converts the invoice total into the selected currency, and looks up a payment form's type. It
' also loads one invoice item's quantity, tax and discount values into form fields and private
' fields, resets the screen for a new record, and fills customer defaults when a customer code is
' entered. Customer defaults come first from the customer record and then from the entity's
' default billing settings, which override them. Authorized payment form and portfolio checks run
' last.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enabling or disabling all item-entry controls only sets Enabled; colours are touched only
    ''' when bool is True, so disabling leaves any earlier BackColor and ForeColor in place.
    ''' </summary>
    Private Sub HabilitarDetalhamentoIteas(bool As Boolean)
        Me.txt_Produto.Enabled = bool
        Me.txt_Lote.Enabled = bool
        Me.txt_VlDesconto_Item.Enabled = bool
        Me.txt_Almoxarifado.Enabled = bool
        Me.txt_PrDesconto.Enabled = bool
        Me.txt_NrQuantidade.Enabled = bool
        Me.txt_VlUnitario.Enabled = bool

        Me.lkb_Produto.Enabled = bool
        Me.lkb_Lote.Enabled = bool

        Me.Label3.Enabled = bool
        Me.lab_Almoxarifado.Enabled = bool
        Me.Label8.Enabled = bool
        Me.lblAlmoxarifado.Enabled = bool
        Me.lblMaterial.Enabled = bool
        Me.Label21.Enabled = bool
        Me.Label20.Enabled = bool
        Me.Label11.Enabled = bool

        Me.btn_Produto.Enabled = bool
        Me.btn_Lote.Enabled = bool
        Me.btn_Almoxarifado.Enabled = bool

        Me.dgv_Detalhamento.Enabled = bool

        ' The loop visits only direct children of pnlItens and compares the exact type name, so
        ' controls nested in containers and controls derived from TextBox or Label are skipped.
        For Each ctlControl As Control In Me.pnlItens.Controls
            If ctlControl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If bool = True Then
                    ctlControl.BackColor = System.Drawing.SystemColors.Window
                End If
            End If

            If ctlControl.GetType.ToString = "System.Windows.Forms.Label" Then
                If bool = True Then
                    ctlControl.ForeColor = System.Drawing.SystemColors.ControlText
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Total in currency = invoice total / exchange rate, e.g. 1000 / 5 gives "200.00" formatted as
    ''' Standard; a zero or negative rate writes "0,00" instead of dividing.
    ''' </summary>
    Private Sub CalcularTotalMoeda()
        ' The comparison converts the text to a number implicitly, so ed_vlTotalNf must hold
        ' numeric text when this runs.
        If Me.ed_vlTotalNf.Text > 0 Then
            If ToDecimal(Me.txt_VlCotacao.Text, 0) > 0 Then
                Me.ed_TotalMoeda.Text = Format(Me.ed_vlTotalNf.Text / ToDecimal(Me.txt_VlCotacao.Text, 0), "Standard")
            Else
                Me.ed_TotalMoeda.Text = "0,00"
            End If
        Else
            Me.ed_TotalMoeda.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Returns CD_TIPO_PAGAMENTO for one payment form code; CLng converts the text first, so
    ''' non-numeric input raises before any query is built.
    ''' </summary>
    Private Function VerificarTipoFormaPagamento(ByVal formaPagamento As String) As Integer
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {CLng(formaPagamento)}")
    End Function

    ''' <summary>
    ''' Fills quantity, product total, discounts and the private tax fields from
    ''' SEL_NOTAS_FATURAMENTO_ITENS for the launch in txt_Codigo.
    ''' </summary>
    Public Sub Carrega_Valores_Item(ByVal Cd_Item As String)

        Dim Tabela As New Recordset
        Dim Sql As String = ""
        Dim StrCodigoItem As String = ""
        Try
            '-------------------------------------------------------------
            ' Atualiza messagens
            '-------------------------------------------------------------
            Application.DoEvents()

            ' With a blank Cd_Item no item filter is added, so the first row returned among all
            ' items of the launch supplies the values.
            If Trim(Cd_Item) <> "" Then
                StrCodigoItem = " AND (CD_ITEM = " & CLng(Cd_Item) & ") "
            End If

            With Tabela
                ' State 1 is the ADO open state; closing first lets the recordset be reused.
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_QUANTIDADE, " &
                    "ISNULL(VL_PIS,0) AS VL_PIS, " &
                    "ISNULL(VL_COFINS,0) AS VL_COFINS, " &
                    "ISNULL(VL_TOTAL,0) AS VL_PRODUTOS, " &
                    "ISNULL(VL_BASE_ICMS,0) AS VL_BASE_ICMS, " &
                    "ISNULL(VL_BASE_ICMS_SUBST,0) AS VL_BASE_ICMS_SUBST, " &
                    "ISNULL(VL_ICMS,0) AS VL_ICMS, " &
                    "ISNULL(VL_IPI,0) AS VL_IPI, " &
                    "ISNULL(VL_ICMS_SUBST,0)  AS VL_ICMS_SUBST, " &
                    "ISNULL(VL_DESCONTO_ITEM,0) AS VL_DESCONTO," &
                    "PR_DESCONTO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & CLng(Me.txt_Codigo.Text) & ")" & StrCodigoItem

                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Sql = String.Empty

                ' When no row matches, _codigoItem and every field keep their previous values.
                If .RecordCount > 0 Then
                    Me._codigoItem = Cd_Item
                    Me.txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value

                    ' "Vl_BASE_ICMS" and "Vl_IPI" resolve to the upper-case aliases because ADO
                    ' field lookups ignore case.
                    _valorBaseIcms = .Fields("Vl_BASE_ICMS").Value
                    _valorBaseIcmsSubst = .Fields("Vl_BASE_ICMS_SUBST").Value
                    _valorIcms = .Fields("VL_ICMS").Value
                    _valorIcmsSubst = .Fields("VL_ICMS_SUBST").Value
                    _valorIpi = .Fields("Vl_IPI").Value
                    Me.ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value

                    _valorPis = .Fields("VL_PIS").Value
                    _valorCofins = .Fields("VL_COFINS").Value

                    Me.txt_VlDesconto_Item.Text = .Fields("VL_DESCONTO").Value
                    Me.txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                    ' Net item total = gross products minus discount, e.g. 100 - 10 = 90.
                    Me.ed_VlTotal_Item.Text = CDbl(.Fields("VL_PRODUTOS").Value) - CDbl(.Fields("VL_DESCONTO").Value)

                    ' The real percentage is measured against the net total, not the gross one: a
                    ' discount of 10 on 100 gives 10 / 90 * 100 ≈ 11.11, while PR_DESCONTO may
                    ' show 10.
                    If Me.txt_VlDesconto_Item.Text <> "" Then Me._percentualDescontoReal = (Me.txt_VlDesconto_Item.Text / Me.ed_VlTotal_Item.Text) * 100

                End If

            End With
            Tabela.Close()
            Tabela = Nothing

            ' Formatting runs whether or not a row was found.
            Formata_Campos()

        Catch Ex As Exception
            ' Errors are reported through Trata_Erros with the method name and are not rethrown,
            ' so callers continue after a failed load.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 adds the guard and save prompt, Comando 2 closes the open invoice recordset, and
    ''' origemItem chooses between clearing only the item part (NovoItem) and clearing the whole
    ''' form (Type_Cast).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte, Optional ByVal origemItem As Boolean = False)

        Try
            '-------------------------------------------------------------------------------
            ' Instancia os objetos
            '-------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                '--------------------------------------------------------------------------
                ' Prevencao a acerto de teclas
                '--------------------------------------------------------------------------
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' A disabled Edit button leads to a save prompt; answering No drops the unsaved
                ' data when the fields are cleared below.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0, False)
                    End If
                End If
            End If

            If Comando = 2 Then
                '------------------------------------------------------------------------
                ' Fecha registro se o movimento foi uma consulta
                '------------------------------------------------------------------------
                If Me.TbNotaFaturamento.State = 1 Then Me.TbNotaFaturamento.Close()
            End If

            '----------------------------------------------------------------------
            ' Limpa imagens
            '----------------------------------------------------------------------
            _imagemCarregada = Nothing

            '----------------------------------------------------------------------
            ' Limpa os campos da tela
            '----------------------------------------------------------------------
            If origemItem Then
                NovoItem()
            Else
                Call Type_Cast(Me)
            End If

            Formata_Campos()

            Controla_Botoes(1)

            ' Zero marks that no earlier launch is being carried over into the new record.
            Me._codigoLancamentoAnterior = 0

            Me.CarregarMoedaTalroLix()

            ' The default freight code is written after clearing so that the reset does not wipe
            ' it.
            Me.txt_Frete.Text = Me._configuracaoFaturamento.CodigoFrete
            '-------------------------------------------------------------------------------
            ' Restaura campos
            '-------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
            ' Focus goes to the customer field, which drives Get_Dados_Padrao_Cliente.
            Me.txt_Cliente.Select()

            DescartarTelaConferencia()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exits silently unless the customer text is numeric, so the SQL below only ever receives a
    ''' value that passed IsNumeric.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Try
            If Not IsNumeric(Me.txt_Cliente.Text) Then Exit Sub
            '------------------------------------------------------------------------
            ' Atualiza a barra de status
            '------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()
            '------------------------------------------------------------------------
            ' Abre o cadastro do cliente
            '------------------------------------------------------------------------
            Dim Tabela As New Recordset
            Dim Sql As String
            Dim Dataset As DataSet

            With Tabela
                ' Abre a tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Monta o sql
                Sql = "SELECT CD_CONVENIO, CD_VENDEDOR_INDICADOR, CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, DS_OBS_NF, CD_FORMA_PAGAMENTO, " &
                      "DS_FORMA_PAGAMENTO, CD_TABELA_PRECO, DS_OBS, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, PR_DESCONTO_FINANCEIRO, X_DESCONTA_RETENCAO_TOTAL_NF, PR_DESCONTO_FINANCEIRO, CD_MOEDA FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & Me.txt_Cliente.Text

                ' Abre o recordset
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)

                Sql = String.Empty

                ' Each default is applied only when present; a DBNull price table or observation
                ' leaves whatever the field already holds.
                If .RecordCount > 0 Then

                    '-----------------------------------------------------------------
                    ' Preenche a tabela de precos com padrao do cliente
                    '-----------------------------------------------------------------
                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                        Me.txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If

                    '-----------------------------------------------------------------
                    ' Preenche a observacao com padrao do cliente
                    '-----------------------------------------------------------------
                    If Not IsDBNull(.Fields("DS_OBS_NF").Value) Then
                        Me.txt_OBS.Text = .Fields("DS_OBS_NF").Value
                    End If

                    '-----------------------------------------------------------------
                    ' Preenche a carteira com padrao do cliente
                    '-----------------------------------------------------------------
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        If ValidarCarteira(.Fields("CD_CARTEIRA").Value) > 0 Then
                            Me.txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            Me.lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Me.txt_Carteira.Text = ""
                            Me.lbl_Carteira.Text = ""
                        End If
                    Else
                        Me.lbl_Carteira.Text = ""
                        Me.txt_Carteira.Text = ""
                    End If

                    '-----------------------------------------------------------------
                    ' Preenche a forma de pagamento com padrao do cliente
                    '-----------------------------------------------------------------
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        If ValidarFormaDePagamento(.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                            Me.txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            Me.lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Me.txt_FrPagto.Text = ""
                            Me.lbl_FrPagto.Text = ""
                        End If
                    Else
                        Me.txt_FrPagto.Text = ""
                        Me.lbl_FrPagto.Text = ""
                    End If

                    '-----------------------------------------------------------------
                    ' Preenche a moeda com padrao do cliente
                    '-----------------------------------------------------------------

                    If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                        If IsNumeric(.Fields("CD_MOEDA").Value) Then
                            ' The Validating handler is called directly with a fresh
                            ' CancelEventArgs so the currency goes through the same checks as
                            ' manual entry; its Cancel result is not looked at here.
                            Me.txt_Moeda.Text = .Fields("CD_MOEDA").Value
                            Dim e1 As New System.ComponentModel.CancelEventArgs
                            txt_Moeda_Validating(Me, e1)
                        End If
                    End If

                    txt_DescCampo = ""

                    '-----------------------------------------------------------------
                    ' Exibe a observacao do cliente
                    '-----------------------------------------------------------------

                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

                    Dim e As New System.ComponentModel.CancelEventArgs

                    ' The customer observation appears in a modal box, so loading stops until the
                    ' user closes it.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

                End If

                .Close()

                Tabela = Nothing

            End With
            '
            '-- Carrega Endereços de Cadastro do Cliente
            '
            Call Get_Endereco_Entrega(Me.txt_Cliente.Text, Me)
            '-----------------------------------------------------------------------------------------
            ' Preenche Configuraçoes Padrao de Faturamento
            '-----------------------------------------------------------------------------------------
            Dataset = New DataSet

            ' Entity defaults override the customer-record values just set, but only for columns
            ' whose text is numeric; unlike the earlier path, the currency here sets its label
            ' directly without running txt_Moeda_Validating.
            Dataset = Get_Configuracoes_Padrao_Entidade(Me.txt_Cliente.Text)

            ' An empty DataSet or a table with no rows leaves the customer-record values
            ' untouched.
            If Dataset.Tables.Count > 0 Then

                If Dataset.Tables(0).Rows.Count > 0 Then

                    If IsNumeric(Dataset.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString) Then
                        Me.txt_Carteira.Text = Dataset.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                        Me.lbl_Carteira.Text = Dataset.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString
                    End If

                    If IsNumeric(Dataset.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString) Then
                        Me.txt_FrPagto.Text = Dataset.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                        Me.lbl_FrPagto.Text = Dataset.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString
                    End If

                    If IsNumeric(Dataset.Tables(0).Rows(0).Item("CD_MOEDA").ToString) Then
                        Me.txt_Moeda.Text = Dataset.Tables(0).Rows(0).Item("CD_MOEDA").ToString
                        Me.lbl_Moeda.Text = Dataset.Tables(0).Rows(0).Item("DS_MOEDA").ToString
                    End If

                    If IsNumeric(Dataset.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then
                        Me.txt_Tabela_Preco.Text = Dataset.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                        Me.lbl_Tabela_Preco.Text = Dataset.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString
                    End If

                End If

            End If

            Dataset = Nothing

            ' These checks run after both sources, so they apply to whichever payment form and
            ' portfolio won; their return values replace the labels.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(Me.txt_FrPagto, Me.lbl_FrPagto.Text, Me.txt_Cliente.Text)

            lbl_Carteira.Text = Get_Carteira_Autorizada(Me.txt_Carteira, Me.lbl_Carteira.Text, Me.txt_Cliente.Text)

            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Some o som do Alert do windows quando o usuário pressiona a tecla "ENTER"
    ''' https://www.vbforums.com/showthread.php?749885-VB-Winform-How-can-I-stop-the-Windows-sound-when-I-hit-the-return-key
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Simplificado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Every key press on the form passes through EnterTab before the focused control's own
        ' handling.
        EnterTab(e)
    End Sub

    ''' <summary>
    ''' Only character 13 (Enter) is marked Handled so that it is not processed further; other keys
    ''' pass unchanged.
    ''' </summary>
    Public Sub EnterTab(e As KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                ' The 100 ms pause blocks the UI thread on each Enter press.
                Threading.Thread.Sleep(100)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Class
