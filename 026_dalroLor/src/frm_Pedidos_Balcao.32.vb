' Handles part of the counter-order form: fields for packaging type, ICMS base reduction, discount
' percentage, indicating seller and the search code, plus invoice generation, tab loading and a
' lookup of the tax nature for an item. Each entry field follows the same cycle: ComFocus on
' GotFocus, character filtering on KeyPress, the search key on KeyDown opening a lookup form,
' SemFocus on LostFocus, and a database check on Validating. Validating handlers compare the text
' with the shared Variaveis.txt_DescCampo and exit early when they match. Lookup buttons set
' Variaveis.frm_Nome before they open a search form.
Imports System.Reflection

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ' Variáveis que armazenam os valores anteriores dos Itens

    Public Function BuscarNaturezaGradeDocumento(naturezaOriginal As Integer, gradeMaterial As Integer)

        ' Works out which tax nature code to use for an item. When the order type has grid
        ' validation turned on, the code comes from the tax grid row matching the customer's state
        ' and classification, the branch, the order type's document type and the material's grid.
        ' Otherwise naturezaOriginal is returned as received.
        Dim cdTipoPedido As Long
        Dim cdCliente As Long
        ' TryParse gives False and 0 for empty or non-numeric text, so later lookups that depend
        ' on these codes are skipped and their values stay 0.
        Dim tipoPedidoInformado As Boolean = Long.TryParse(txt_Tipo_Pedido.Text, cdTipoPedido)
        Dim clienteInformado As Boolean = Long.TryParse(txt_Cliente.Text, cdCliente)

        ' AndAlso short-circuits, so the order-type flag is never queried when no valid order type
        ' was typed.
        Dim bNaturezaPorGradeDocumento As Boolean = tipoPedidoInformado AndAlso Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_VALIDAR_GRADE_TRIBUTARIA FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {cdTipoPedido}", False, False)

        Dim lCdTipoDocumento As Integer = If(tipoPedidoInformado, Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_TIPO_DOCUMENTO FROM TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = {cdTipoPedido}", 0, False), 0)

        ' The customer's state is reached through the customer's city, so a customer whose city
        ' has no matching address row gives 0 here.
        Dim lEstadoCliente As Integer = If(clienteInformado, Funcoes.retornarValorConsulta(Of Integer)($"SELECT ENDER.CD_ESTADO FROM TBL_ENTIDADES E INNER JOIN TBL_ENDERECO_CIDADES ENDER ON E.CD_CIDADE = ENDER.CD_CIDADE WHERE E.CD_ENTIDADE = {cdCliente}", 0, False), 0)
        Dim lGrupoCliente As Integer = If(clienteInformado, Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CLASSIFICACAO FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {cdCliente}", 0, False), 0)

        Dim cdNaturezas As Integer = naturezaOriginal

        ' All four values must be positive. For example, a customer with classification 0 keeps
        ' naturezaOriginal, even if grid validation is on.
        If bNaturezaPorGradeDocumento AndAlso lEstadoCliente > 0 AndAlso lGrupoCliente > 0 AndAlso lCdTipoDocumento > 0 Then
            cdNaturezas = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_ESTADO = {lEstadoCliente} AND CD_CLASSIFICACAO = {lGrupoCliente} AND CD_FILIAL = {Variaveis.Codigo_Filial} AND CD_TIPODOCUMENTO = {lCdTipoDocumento} AND CD_GRADE = {gradeMaterial}", 0, False)

            ' If no grid row matches, the document type's own CD_CME is used. If that is also 0,
            ' the function returns 0, not naturezaOriginal: for example, original 10 with both
            ' lookups returning 0 gives 0.
            If cdNaturezas = 0 AndAlso lCdTipoDocumento > 0 Then
                'Verificação da Existencia de Grade Cadastrada
                cdNaturezas = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {lCdTipoDocumento}", 0, False)
            End If
        End If

        Return cdNaturezas

    End Function

    ''' <summary>
    ''' Chooses between the sales invoice and the "other operations" invoice. Before that, it
    ''' enforces a mandatory order type when the branch is configured for it, and the seller's
    ''' discount permission.
    ''' </summary>
    Private Sub btn_Nota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nota.Click

        Try

            ' The loading indicator opened here is closed with Loading_Fim before each early Exit
            ' Sub and after generation.
            Procedures.Loading_Inicia(False)

            Dim pedidoTeraPedidoOutros As Boolean = False

            If IsNumeric(txt_Tipo_Pedido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Pedido."
                Application.DoEvents()

                ' NR_DESTINO_GERAR_NF for the typed order type decides the invoice kind. Only the
                ' value 1 routes to Gera_Nota_Outras; any other value keeps the sales invoice.
                Dim cdNrDestinoGerarNF As Long = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_DESTINO_GERAR_NF", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text, "", "")

                If cdNrDestinoGerarNF = 1 Then
                    pedidoTeraPedidoOutros = True
                End If

            Else
                ' The integer flag is used as a Boolean, so any nonzero value makes the order type
                ' mandatory. When the flag is 0, a missing order type falls through to the sales
                ' invoice.
                If Funcoes.retornarValorConsulta(Of Integer)($"SELECT X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO FROM TBL_CONFIGURACOES_PEDIDOS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}", 0, False) Then

                    MsgBox("Código do Tipo de Pedido é Obrigatório!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim(False)
                    Exit Sub

                End If
            End If

            ' The permission check runs only while the form member controlarLiberacaoDesconto is
            ' True. AndAlso skips the call otherwise, and a refusal stops generation.
            If controlarLiberacaoDesconto AndAlso Not Funcoes.Verifica_Permissao_Desconto_Vendedor(txt_Codigo.Text, txt_FrPagto.Text, txt_Vendedor.Text, "Pedido") Then

                MsgBox("Desconto não autorizado para este Pedido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Loading_Fim(False)
                Exit Sub

            End If

            If Not pedidoTeraPedidoOutros Then
                Gera_Nota_Venda()
            Else
                Gera_Nota_Outras()
            End If

            Procedures.Loading_Fim(False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the hint text for the packaging type field through ComFocus.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.GotFocus

        Procedures.ComFocus(Me, txt_Tipo_Embalagem, "Código do Tipo de Embalagem.", 0)

    End Sub

    ''' <summary>
    ''' The configured search key opens the same packaging lookup as the button.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Tipo_Embalagem_Click(sender, e)

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The typed character is replaced by whatever code Funcoes.Numeros returns for it. This is how
    ''' the field filters its input.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Tipo_Embalagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.LostFocus

        Procedures.SemFocus(Me, txt_Tipo_Embalagem, 1)

    End Sub

    ''' <summary>
    ''' Checks the packaging code against SEL_TIPO_EMBALAGEM and shows its description in
    ''' lbl_Tipo_Embalagem.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating

        Try

            ' An empty field shows the required-field icon and clears the label, but does not set
            ' e.Cancel, so focus can still leave the field.
            If txt_Tipo_Embalagem.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Código do Tipo de Embalagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Tipo_Embalagem.Text = ""
                Exit Sub
            End If

            ' Unchanged text skips the database lookup.
            If txt_Tipo_Embalagem.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo_Embalagem.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Embalagem."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                rs.ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's client-side cursor location. With it, RecordCount reports the real
                ' row count used by the test below.
                rs.CursorLocation = CLng(3)
                Dim Sql As String
                Sql = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE CD_TIPO_EMBALAGEM = " & Me.txt_Tipo_Embalagem.Text
                Try
                    Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    ' An unknown code cancels the focus change, so the user stays in the field
                    ' until the code is fixed or cleared.
                    If rs.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Tipo_Embalagem.Text = rs.Fields("DS_TIPO_EMBALAGEM").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    ' Finally closes the recordset even when opening it or reading the description
                    ' throws; the outer Catch then reports the error.
                    Fechar_Recordset(rs)
                End Try
                rs = Nothing

            Else

                ' Non-numeric text clears both the description and any previous error icon.
                Me.lbl_Tipo_Embalagem.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is set before the search form opens, so the value is already in place
    ''' while that form runs.
    ''' </summary>
    Private Sub btn_Tipo_Embalagem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Tipo_Embalagem.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Tipo_Embalagem"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Dispatches on the selected tab's caption text. Renaming a tab caption means that tab's data
    ''' is no longer loaded here.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click

        Try

            Select Case tab_Principal.SelectedTab.Text
                Case "Últimos Pedidos"
                    Carrega_Grid_Ultima_Venda(txt_Cliente.Text)
                Case "Últimos Pedidos do Cliente"
                    Pesquisar_Pedidos_Clientes()
                Case "Observações"

                    ' Comments and observations are read only for a numeric customer code;
                    ' otherwise both memo fields are emptied.
                    If IsNumeric(txt_Cliente.Text) Then

                        ed_Comentarios.Text = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_COMENTARIO", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
                        ed_OBSCliente.Text = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_OBS", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                    Else

                        ed_Comentarios.Text = ""
                        ed_OBSCliente.Text = ""

                    End If

                Case "Contas Receber"
                    Contas_AReceber(txt_Cliente.Text)
                Case "Limite Crédito"

                    ' The credit-limit grid is loaded even when the customer code is not numeric.
                    Carrega_Grid_Limite_Credito(txt_Cliente.Text)

                    If IsNumeric(txt_Cliente.Text) Then

                        ' This value from SEL_ENTIDADES is later overwritten by the limit from the
                        ' credit analysis dataset at the end of this branch.
                        ed_VlLimite_Credito.Text = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_LIMITE", "SEL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                        Dim vlLimite_Credito As String = "0"
                        Dim vlSaldo_Total As String = "0"
                        Dim vlSaldoOutros As String = "0"

                        Dim dtsPar As New DataSet
                        ' Tables in the returned dataset are read by name. Each value defaults to
                        ' "0" when its table has no rows or holds a non-numeric value.
                        dtsPar = Funcoes.Get_Saldo_Limite_Credito(txt_Cliente.Text, "0")

                        If dtsPar.Tables.Count > 0 Then

                            If dtsPar.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 Then

                                vlLimite_Credito = dtsPar.Tables("TBL_ANALISE_CREDITO").Rows(0).Item("VL_LIMITE").ToString

                                If Not IsNumeric(vlLimite_Credito) Then
                                    vlLimite_Credito = "0"
                                End If

                            End If

                            ' The string is converted to a number for the comparison. Open
                            ' receivables and cheques are read only when the limit is positive, so
                            ' a zero limit shows an available balance of 0.
                            If vlLimite_Credito > 0 Then

                                If dtsPar.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 Then

                                    vlSaldo_Total = dtsPar.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0).Item("VL_SALDO").ToString

                                    If Not IsNumeric(vlSaldo_Total) Then
                                        vlSaldo_Total = "0"
                                    End If

                                End If

                                If dtsPar.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows.Count > 0 Then

                                    vlSaldoOutros = dtsPar.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows(0).Item("VL_SALDO").ToString

                                    If Not IsNumeric(vlSaldoOutros) Then
                                        vlSaldoOutros = "0"
                                    End If

                                End If

                            End If

                        End If

                        ed_VlLimite_Credito.Text = vlLimite_Credito
                        ' Available balance = limit - (open receivables + cheques). For example,
                        ' 1000 - (300 + 200) = 500. CDbl converts using the current culture.
                        ed_VlSaldo_Limite_Credito.Text = (CDbl(vlLimite_Credito) - (CDbl(vlSaldo_Total) + CDbl(vlSaldoOutros)))

                        dtsPar.Clear()
                        dtsPar = Nothing

                    Else

                        ' A non-numeric customer shows zeros with a comma decimal separator.
                        ed_VlLimite_Credito.Text = "0,00"
                        ed_VlSaldo_Limite_Credito.Text = "0,00"

                    End If

            End Select

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the change-history search only when lbl_Cod holds a numeric order code.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) Then

            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub txt_PrReducao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.GotFocus

        Procedures.ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)

    End Sub

    Private Sub txt_PrReducao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress

        ' Funcoes.NumerosD also receives the active control's current text, so the filtering
        ' decision can depend on what was already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrReducao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrReducao.KeyDown

        ' Enter reformats the fields only while txt_Motivo_VlUnitario is hidden.
        If txt_Motivo_VlUnitario.Visible = False Then
            If e.KeyCode = Keys.Enter Then
                Formata_Campos()
            End If
        End If

    End Sub

    Private Sub txt_PrReducao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.LostFocus

        Procedures.SemFocus(Me, txt_PrReducao, 1)

    End Sub

    Private Sub txt_PrReducao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating

        Try

            If txt_PrReducao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The fields are formatted first, and then the unit value with tax substitution is
            ' updated from the new reduction.
            Formata_Campos()
            AtualizarValorUnitarioSt()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus

        Procedures.ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)

    End Sub

    ''' <summary>
    ''' A True from Verifica_Itens or Validar_Desconto_Cabecalho_Item marks the key as handled,
    ''' which discards it. The character is still passed through NumerosD afterwards.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        e.Handled = Verifica_Itens()

        If Not e.Handled Then

            e.Handled = Funcoes.Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)

        End If

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus

        Procedures.SemFocus(Me, txt_PrDesconto, 1)

    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        Try

            ' Counts the items already saved for the order in lbl_Cod.
            Dim lQtdeItensInseridos As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT COUNT(*) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {lbl_Cod.Text}", 0, False)

            If lQtdeItensInseridos > 0 Then

                ' The installment recalculation flag is set only when items exist, the value
                ' changed and txt_Codigo is numeric. Otherwise RecalcularParcelas keeps its
                ' previous value.
                If Variaveis.txt_DescCampo <> txt_PrDesconto.Text AndAlso IsNumeric(txt_Codigo.Text) Then

                    RecalcularParcelas = Funcoes.ObterMetodoRecalcularParcelas(txt_FrPagto.Text) <> 0
                End If

            End If

            If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            Funcoes.Zerar_Desconto_Cabecalho_Item(txt_PrDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 5)

            ' The text is compared numerically. Anything above 100 resets both the percentage and
            ' the value to 0 and returns focus to the field.
            If txt_PrDesconto.Text > 100 Then

                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
                Exit Sub

            End If

            Dim passou As Boolean = False
            Dim mVerifica_PrMaximo_Desconto As String = ""

            ' The payment method's maximum discount is read only for a numeric payment code. A
            ' missing or non-numeric result becomes 0, which turns off the limit check below.
            If IsNumeric(txt_FrPagto.Text) Then

                mVerifica_PrMaximo_Desconto = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

            End If

            If Not IsNumeric(mVerifica_PrMaximo_Desconto) Then
                mVerifica_PrMaximo_Desconto = 0
            End If

            ' For example, with a maximum of 10 and 15 typed, the message appears and the credit
            ' authorization form opens. Without authorization, percentage and value go back to 0.
            If mVerifica_PrMaximo_Desconto > 0 Then

                If CDbl(txt_PrDesconto.Text) > CDbl(mVerifica_PrMaximo_Desconto) Then

                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & mVerifica_PrMaximo_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    ' passou marks that the limit path was taken. It makes the final
                    ' payment-method percentage check be skipped.
                    passou = True

                    Variaveis.frm_Chamou = Me.Name & "_Desconto"
                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Variaveis.X_Autorizou_Credito = False Then

                        txt_PrDesconto.Text = 0
                        txt_VlDesconto.Text = 0
                        txt_PrDesconto.Focus()
                        Formata_Campos()
                        Exit Sub

                    End If

                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            Formata_Campos()

            ' A positive percentage copies the current discount value into Variaveis.txt_DescCampo
            ' before that value is recomputed on the next line.
            If txt_PrDesconto.Text > 0 Then
                Variaveis.txt_DescCampo = txt_VlDesconto.Text
            End If

            ' Header discount value = invoice total × percentage / 100. For example, 200 with 5%
            ' gives 10.
            txt_VlDesconto.Text = ed_VlTotalNF.Text * (txt_PrDesconto.Text / 100)

            'Desconto Item
            txt_VlDescontoItem.Text = (ed_VlTotal.Text) * (txt_PrDescontoItem.Text / 100)

            If Not passou Then
                Get_Verifica_Percentual_Desconto_FrPagto(True, False, 0)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus

        ' Shows the hint text for the indicating seller field through ComFocus.
        Procedures.ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus

        Procedures.SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown

        Try

            ' The configured search key opens the same seller lookup as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Vendedor_Indicador_Venda_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the search form's caption and Variaveis.frm_Nome before opening it.
    ''' </summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As Object, e As EventArgs) Handles btn_Indicador_Venda.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating

        Try

            'SE NAO FOR NOVO OU ALTERANDO E O CONTEUDO DO CAMPO NÃO FOI ALTERADO ENTÃO NÃO HÁ PESQUISA A SER FEITA
            If txt_Vendedor_Indicador_Venda.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Looks up the seller name in TBL_ENTIDADES. An unknown code cancels the focus change,
            ' like the packaging field.
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                rs.ActiveConnection = ConexaoBd.CnBanco
                rs.CursorLocation = CLng(3)
                Dim Sql As String
                Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                Try
                    Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    If rs.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Vendedor_Indicador_Venda.Text = rs.Fields("DS_ENTIDADE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    Fechar_Recordset(rs)
                End Try
                rs = Nothing

            Else
                ' Non-numeric text clears the seller name but leaves any existing error icon in
                ' place.
                Me.lbl_Vendedor_Indicador_Venda.Text = ""
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus

        ' Shows the search hint for the code field through ComFocus.
        Procedures.ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        ' Filters input through Funcoes.Numeros, like the other code fields.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus

        Procedures.SemFocus(Me, txt_Codigo, 1)

    End Sub

End Class
