' Handles part of a simplified pre-sale screen: it checks the header discount against the payment
' method's configured limits, applies branch decimal settings to the item grid, renumbers saved
' items, enables buttons from the permission record and edit mode, checks the minimum sale price
' with an authorization step, and loads the item grid. The pre-sale code in lbl_Cod.Text feeds the
' SQL of the item routines. X_Autorizou_Credito is read after frm_Autoriza_Credito is shown, and
' Get_Valor_Minimo_Venda resets it. Linha_Atual and iTopRow carry the grid position into
' Carrega_Grid_Itens. Each routine sends its exceptions to Trata_Erros instead of raising them.
Option Explicit On

Imports System.ComponentModel
Imports ADODB
#Disable Warning BC42105 ' Function nem todos os caminhos retornam um valor
#Disable Warning BC42105 ' Function nem todos os caminhos retornam um valor
#Disable Warning BC42105 ' Function nem todos os caminhos retornam um valor
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits Form

#Region "Botões & Menu"

    ''' <summary>
    ''' The history search only opens when txt_Codigo holds a number. This form's name is stored in
    ''' Variaveis.frm_Nome before frm_PesqLog_Alteracoes is shown.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            '
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
            '
        End If
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        '
        Call Copiar_Registro()
        '
    End Sub

#End Region

#Region "Campos"

#Region "Valor de Desconto do Cabeçalho"

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        '
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
        '
    End Sub

    ''' <summary>
    ''' Verifica_Itens can block the key first; Validar_Desconto_Cabecalho_Item, given the item
    ''' discount total, is only consulted if it did not. The key is then passed through NumerosD
    ''' with the active control's text whether or not it was blocked.
    ''' </summary>
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        '
        e.Handled = Verifica_Itens()
        '
        If Not e.Handled Then
            '
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
            '
        End If
        '
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        '
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        '
        Call SemFocus(Me, txt_VlDesconto, 1)
        '
    End Sub

    ''' <summary>
    ''' Skips every check when the text equals Txt_DescCampo. Otherwise it reads the value and
    ''' percentage caps of the payment method in txt_FrPagto; a non-numeric result becomes 0, and 0
    ''' means no cap. The percentage is taken against ed_VlProdutos: a discount of 30 on products of
    ''' 200 gives 15, which is above a cap of 10 and opens frm_Autoriza_Credito. Refusal sets the
    ''' discount to 0 and stops. Pr_Desconto is then taken against ed_VlTotalNF instead: 30 on a
    ''' total of 300 gives 10.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        '
        Try
            '
            If txt_VlDesconto.Text = Txt_DescCampo Then
                '
                Exit Try
                '
            End If
            '
            Call Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 3)
            '
            Dim Q_Variavel As String = ""
            '
            Q_Variavel = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(Val(txt_FrPagto.Text)), "", "")
            '
            If Not IsNumeric(Q_Variavel) Then
                '
                Q_Variavel = CStr(0)
                '
            End If
            '
            Dim Q_Variavel_PR_DESCONTO As String = ""
            '
            Q_Variavel_PR_DESCONTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(Val(txt_FrPagto.Text)), "", "")
            '
            If Not IsNumeric(Q_Variavel_PR_DESCONTO) Then
                '
                Q_Variavel_PR_DESCONTO = CStr(0)
                '
            End If
            '
            If CDbl(Q_Variavel) > 0 Then
                '
                If CDbl(txt_VlDesconto.Text) > CDbl(Q_Variavel) Then
                    '
                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Valor Máximo de Desconto Configurado: " & Q_Variavel, vbExclamation, My.Application.Info.Title)
                    '
                    frm_Chamou = Me.Name
                    '
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    '
                    If Not X_Autorizou_Credito Then
                        '
                        txt_VlDesconto.Text = CStr(0)
                        '
                        txt_VlDesconto.Focus()
                        '
                        Call Formata_Campos()
                        '
                        Exit Try
                        '
                    End If
                    '
                End If
            End If
            '
            If CDbl(Q_Variavel_PR_DESCONTO) > 0 Then
                ''
                Dim Q_PR_Desconto_Cabecalho As String
                ''
                Q_PR_Desconto_Cabecalho = CStr(100 * CDbl(txt_VlDesconto.Text) / CDbl(ed_VlProdutos.Text))
                ''
                If CDbl(Q_PR_Desconto_Cabecalho) > CDbl(Q_Variavel_PR_DESCONTO) Then
                    '
                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Percentual Máximo de Desconto Configurado: " & CDbl(Q_Variavel_PR_DESCONTO) & "%", vbExclamation, My.Application.Info.Title)
                    '
                    frm_Chamou = Me.Name
                    '
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    '
                    If Not X_Autorizou_Credito Then
                        '
                        txt_VlDesconto.Text = CStr(0)
                        '
                        txt_VlDesconto.Focus()
                        '
                        Call Formata_Campos()
                        '
                        Exit Try
                        '
                    End If
                    '
                End If
                '
            End If
            '
            Formata_Campos()
            '
            Pr_Desconto = CStr(CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text) * 100)
            '
            Call Get_Verifica_Percentual_Desconto_FrPagto(True, False)
            '
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub

#End Region

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Reads the quantity and unit-price decimal places of the current company and branch, then
    ''' turns them into "n" format strings for the item grid columns.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            '
            '' Busca Parâmetros
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            '
            Application.DoEvents()
            '
            Dim Tb_Parametros As New Recordset
            '
            With Tb_Parametros

                Dim SQL As String

                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount reliable, and the check below depends on
                ' it.
                .CursorLocation = CursorLocationEnum.adUseClient '3

                ' Codigo_Filial and Codigo_Empresa are concatenated straight into the SQL text.
                SQL = "SELECT CD_ALMOXARIFADO_PADRAO, NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Parametros, SQL)

                SQL = String.Empty

                ' With no branch row, both counts fall back to 2. With a row whose field is not
                ' numeric (for example NULL), the variable keeps whatever value it already had.
                If .RecordCount > 0 Then
                    '
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then

                        Numero_Casas_Decimais_Quantidade = CInt(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value)

                    End If
                    '
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then

                        Numero_Casas_Decimais_Vl_Unitario = CInt(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)

                    End If
                    '
                Else
                    '
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                    '
                End If

                ' Only a positive count changes the format, so 0 leaves the column's existing
                ' format in place. A count of 3 gives "n3", which shows 1.5 as 1.500.
                If Numero_Casas_Decimais_Quantidade > 0 Then

                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade

                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then

                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                End If

                ' VL_VENDA uses the unit-price decimal setting, the same as VL_UNITARIO.
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then

                    dgv_Detalhamento.Columns("VL_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                End If

                .Close()

                Tb_Parametros = Nothing

            End With

        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM as 1, 2, 3... in item order. For example, items 2, 5 and 7 become 1, 2
    ''' and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        '
        Try
            '
            Dim Tb_Pre_Venda_Itens As New Recordset
            '
            With Tb_Pre_Venda_Itens

                Dim SQL As String

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient '3

                ' Ascending CD_ITEM order is what makes the in-place renumbering below work.
                SQL = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pre_Venda_Itens, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then
                    '
                    ''
                    Dim Num_Item As Integer
                    ''
                    Num_Item = 1
                    ''
                    .MoveFirst()
                    ''
                    Do While Not .EOF

                        ' The WHERE uses the old CD_ITEM from the client-side snapshot read above.
                        ' Each new number is at most the old one, so with distinct numbers an
                        ' UPDATE never hits a row still waiting its turn. Rows that share a number
                        ' all receive the first new number.
                        CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA_ITENS SET CD_ITEM = " & Num_Item & " WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & Tb_Pre_Venda_Itens.Fields("CD_ITEM").Value & ")")

                        ''

                        Num_Item += 1
                        ''
                        .MoveNext()
                    Loop
                End If
                ''
                .Close()

                Tb_Pre_Venda_Itens = Nothing

            End With

        Catch ex As Exception
            ' An error mid-loop leaves the earlier UPDATEs applied; nothing here rolls them back.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub

    ''' <summary>
    ''' Columns are looked up by name, so a name missing from the grid fails on Nothing. Trata_Erros
    ''' then catches it, and the later columns and the AutoGenerateColumns setting are left
    ''' unchanged.
    ''' </summary>
    Private Sub Alinha_Header()
        '
        Try

            '
            '' Alinha Header Grid de Itens ''
            '
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_PRODUTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_PRODUTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' AutoGenerateColumns is turned off next, so binding in Carrega_Grid_Itens fills only
            ' the designed columns.
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            '
            dgv_Detalhamento.AutoGenerateColumns = False
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new item, 3 an edit and 4 a cancel. Any other value changes nothing in
    ''' the Select but still runs the payment-method discount step at the end.
    ''' </summary>
    Private Sub Controla_Botoes_Itens(ByVal Comando As Byte)
        '
        Try
            '
            '' Menu do Form
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            '
            Application.DoEvents()
            '
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' With none of the include, delete or change permissions, the mode in Comando is
                ' ignored and the four edit buttons are switched off.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                '
            Else

                Select Case Comando
                    Case 1
                        '
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            '
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                            '
                        Else
                            '
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        '
                        Call Configura_Campos(Me)
                        ' Both item snapshot arrays restart as one-element arrays, dropping the
                        ' values kept for the previous item.
                        Vetor_Dados_Atual_Itens = New String(0) {}
                        Vetor_Dados_Anterior_Itens = New String(0) {}
                        lbl_Tabela_Preco.Text = ""
                        lbl_Tabela_Preco_Nome.Text = ""
                        Cod_Tabela_Preco_Validar = ""
                        txt_Motivo_VlUnitario.Text = ""
                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        '
                        If txt_Produto.Enabled Then
                            '
                            txt_Produto.Focus()
                            '
                        End If
                        '
                        If Not X_Altera_Valor_Pre_Venda Then
                            '
                            txt_VlUnitario.Enabled = False
                            '
                        Else
                            '
                            txt_VlUnitario.Enabled = True
                            '
                        End If
                        '
                        txt_VlUnitario.Text = CStr(0)
                        '
                        txt_NrQuantidade.Text = CStr(1)

                        txt_VlDesconto_Item.Text = CStr(0)
                        txt_PrDesconto_Item.Text = CStr(0)
                        ed_VlTotal.Text = CStr(0)
                        lbl_ID.Text = ""
                        ed_Item.Text = ""
                        lbl_Estoque.Text = ""
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        lbl_Unidade.Text = ""
                        txtLote.Text = ""
                        lblLote.Text = ""
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                        '
                    Case 3 '' Alterar
                        '
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            '
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            '
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                '
                                btn_Excluir.Enabled = True
                                '
                            Else
                                '
                                btn_Excluir.Enabled = False
                                '
                            End If
                            '
                            btn_Cancelar.Enabled = True
                            '
                            If Not X_Altera_Valor_Pre_Venda Then
                                '
                                txt_VlUnitario.Enabled = False
                                '
                            Else
                                '
                                txt_VlUnitario.Enabled = True
                                '
                            End If
                            '
                        End If
                        '
                    Case 4 '' Cancelar
                        Call Habilita_Campo(2, Me)
                        '
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            '
                            btn_Novo.Enabled = True
                            '
                        Else
                            '
                            btn_Novo.Enabled = False
                            '
                        End If
                        '
                        btn_Salvar.Enabled = False
                        '
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            '
                            btn_Editar.Enabled = True
                            '
                        Else
                            '
                            btn_Editar.Enabled = False
                            '
                        End If
                        '
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' After a cancel, the promotion lookup runs again for the product, payment
                        ' method and issue date still on screen, with txt_VlUnitario and the
                        ' promotion variables passed in.
                        Call Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
                        '
                End Select
                '
            End If

            ' Runs for every Comando, including when no permission is granted. A non-numeric
            ' payment code skips the step, which keeps the concatenated condition below numeric.
            If IsNumeric(txt_FrPagto.Text) Then

                ' X_Usa_Desconto_Valor is True when at least one discount row exists for the
                ' payment method. Usar_Desconto_Vinculado_Forma_Pagamento is called in both
                ' branches, after the flag is set.
                If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then

                    X_Usa_Desconto_Valor = True

                    Call Usar_Desconto_Vinculado_Forma_Pagamento()

                Else

                    X_Usa_Desconto_Valor = False

                    Call Usar_Desconto_Vinculado_Forma_Pagamento()

                End If

            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' Returns True when there is no numeric product, when the net price meets the minimum, or when
    ''' a minimum breach was authorized and has a reason. Otherwise it returns False. An exception
    ''' ends the function with no Return, so it yields the Boolean default, False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean
        '
        Try
            '
            Call Formata_Campos()
            '
            If Not IsNumeric(txt_Produto.Text) Then
                '
                Return True
                '
            End If
            '
            If Not Verifica_Valor_Minimo(txt_Produto.Text, CStr(CDbl(txt_VlUnitario.Text) - CDbl(txt_VlDesconto.Text) / CDbl(txt_NrQuantidade.Text)), lbl_Tabela_Preco.Text, frm_Pre_Venda.txt_Carteira.Text, frm_Pre_Venda.txt_FrPagto.Text, False, CStr(0), True) Then
                '
                frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                '
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                '
                If Not X_Autorizou_Credito Then
                    '
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                    '
                Else
                    '
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                    '
                End If
                '
                txt_Motivo_VlUnitario.Visible = True
                ' The reason field is shown whether or not authorization was given. Its error icon
                ' reflects only whether it is blank.
                lab_Motivo_VlUnitario.Visible = True
                '
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    '
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                    '
                Else
                    '
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                    '
                End If
                '
                If txt_Motivo_VlUnitario.Visible Then
                    '
                    txt_Motivo_VlUnitario.Focus()
                    '
                End If
                '
                If X_Autorizou_Credito = True And Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    '
                    GoTo Sair
                    '
                End If
                '
                Return False
                '
            Else
                '
                txt_Motivo_VlUnitario.Text = ""
                ' Once the price is at or above the minimum, the reason is cleared and hidden, and
                ' both error icons are removed.
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                '
            End If
' Reached by normal fall-through or by the authorized jump. The flag is cleared here so the next
' check needs a new authorization.
Sair:
            '
            X_Autorizou_Credito = False
            '
            '' Valor de Venda Maior em zero
            '
            Return True
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Function

    ''' <summary>
    ''' Loads the items of the pre-sale in lbl_Cod that are not cancelled, newest item number first.
    ''' A constant 'Remover' column feeds the removal cell. The dataset is cleared first, so a
    ''' non-numeric code leaves the bound grid with no rows.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        '
        Try
            '
            Ds_Pesquisa_Item.Clear()
            '
            If Not IsNumeric(lbl_Cod.Text) Then

                Exit Try

            End If
            '
            Dim Codigo_Pre_Venda As Long = 0
            '
            If IsNumeric(lbl_Cod.Text) Then

                Codigo_Pre_Venda = CLng(lbl_Cod.Text)

            End If
            '
            Dim SQL As String = String.Format("SELECT CD_ID, CD_ITEM, CD_PRODUTO, DS_PRODUTO, DS_UNIDADE, VL_VENDA, VL_UNITARIO, NR_QUANTIDADE, VL_TOTAL, X_PROMOCAO, 'Remover' AS X_EXCLUIR_PRODUTO FROM DBO.SEL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = {0}) AND (X_CANCELADO = 0) ORDER BY CD_ITEM DESC", Codigo_Pre_Venda)
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            Call Set_Data_Pesquisa(SQL, Ds_Pesquisa_Item, "SEL_PDV_PRE_VENDA_ITENS", 0)
            '
            Bs_Pesquisa_Item.DataSource = Ds_Pesquisa_Item
            ' Set_Data_Pesquisa fills one table, so the first table's name is used as the binding
            ' member.
            Bs_Pesquisa_Item.DataMember = Ds_Pesquisa_Item.Tables(0).TableName
            dgv_Detalhamento.DataSource = Bs_Pesquisa_Item
            '
            If dgv_Detalhamento.RowCount = 0 Then
                '
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
                '
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                '
                dgv_Detalhamento.ClearSelection()
                '
                If Linha_Atual >= 0 Then
                    '
                    dgv_Detalhamento.Rows(0).Selected = False
                    ' Linha_Atual and iTopRow restore the earlier selection and scroll. A
                    ' Linha_Atual at or past the new row count raises an exception, which goes to
                    ' Trata_Erros before Loading_Fim runs.
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                    '
                End If
                '
            End If
            '
            Call Loading_Fim(False)
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            '
        End Try
        '
    End Sub

#End Region

End Class
#Enable Warning BC42105 ' Function nem todos os caminhos retornam um valor
#Enable Warning BC42105 ' Function nem todos os caminhos retornam um valor
#Enable Warning BC42105 ' Function nem todos os caminhos retornam um valor
