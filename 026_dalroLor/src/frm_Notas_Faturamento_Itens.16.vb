' Handles the keyboard, focus and validation events of an invoice item's quantity, IPI rate, ICMS
' base reduction and seller fields. Leaving the quantity field runs a chain of steps: format, copy
' to delivered quantity, recompute the total, look up a quantity discount, turn the discount
' percent into a value, zero the delivered quantity for armament-controlled products, then check
' the sales packaging multiple. Leaving the seller field reads the seller, commission and
' warehouse from a view through an ADODB recordset, filtered by branch. The flag X_Unidade_Inteira
' chooses integer or decimal key filtering, and X_Desconto_Quantidade is shared between the
' discount lookup and the item flag update.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each GotFocus handler in this class passes its control and a hint text to ComFocus with 0,
    ''' and each LostFocus handler passes the same control to SemFocus with 1.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown

        ' F5 is hard-coded here, while the seller field compares against Cd_Campo_Pesq; this
        ' form's name is stored in Variaveis.frm_Chamou before the lot stock query form is opened.
        If e.KeyCode = Keys.F5 Then 'F5
            Variaveis.frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Marking the key as handled drops it, so no quantity can be typed until the product code
        ' is numeric; KeyChar is still rewritten below but is no longer inserted.
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        ' NumerosD also receives the active control's current text, which it can use to judge a
        ' decimal separator; Numeros filters on the key alone for whole-unit products.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' The same guard opens every Validating handler here: nothing runs while the field
            ' text equals txt_DescCampo.
            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' CDbl throws on non-numeric text, which jumps to the Catch and skips every later
            ' step; a zero quantity leaves any existing error icon in place.
            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_NrQuantidade.Text) Then
                ' The delivered quantity starts as a copy of the ordered quantity and may be
                ' forced to "0" by the armament check further down.
                txt_NrQuantidade_Entregue.Text = txt_NrQuantidade.Text
            End If

            ' The total is computed before the discount step because the percentage below is
            ' applied to ed_VlTotal.
            CalculaValorTotalItemValorMetragem()

            'Pesquisar Desconto por Quantidade
            If X_Utiliza_Desconto_Quantidade AndAlso X_Produto_Promocao = False AndAlso Me.txt_Produto.Text <> "" Then
                ' The discount text boxes themselves are passed, so the lookup can write into
                ' them; promotional products never get a quantity discount.
                Get_Desconto_Quantidade(Me.txt_Produto.Text, Me.txt_NrQuantidade.Text, Me.txt_VlUnitario.Text, Me.txt_VlDesconto, Me.txt_PrDesconto, X_Desconto_Quantidade)
            End If

            ' The percent drives the value, for example a total of 200 and 5 percent gives 200 *
            ' 0.05 = 10; with no positive total or percent, both discount fields are reset to 0.
            If CDbl(txt_PrDesconto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If
            Else
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
            End If

            'Valida Se o Produto é do Armamento
            If txt_Produto.Text <> "" Then
                Dim X As Object = _buscarRegistroArmamento.BuscarControleArmamento(Me.txt_Produto.Text)
                ' For products under armament control, the delivered quantity is always zeroed,
                ' overriding the copy made above.
                If X = Enumeradores.ControleArmamento.Sim Then
                    txt_NrQuantidade_Entregue.Text = "0"
                End If
            End If

            If txt_Produto.Text <> "" Then
                ' The second calculation sees the discount fields as rewritten above.
                CalculaValorTotalItemValorMetragem()
            End If

            If txt_Produto.Text <> "" Then
                ' A packaging mismatch only sets an error icon; e.Cancel is never set, so focus
                ' can still leave the field.
                ValidaQuantidadeEmbalagem()
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A packaging size of 0 or less means no rule. For example, with a packaging size of 12 and a
    ''' quantity of 30, 30 is not a multiple, so SugerirQuantidadeMultiplas is called and the error
    ''' icon is shown while the typed quantity is kept.
    ''' </summary>
    Private Sub ValidaQuantidadeEmbalagem()
        If Not IsNumeric(txt_Produto.Text) Then
            Exit Sub
        End If
        Dim _embalagem As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT NR_EMBALAGEM_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text}")
        If _embalagem > 0 Then
            If Not Funcoes.QuantidadeEhMultiploDaEmbalagem(_embalagem, CDbl(txt_NrQuantidade.Text)) Then
                Funcoes.SugerirQuantidadeMultiplas(_embalagem, CDbl(txt_NrQuantidade.Text))
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "Quantidade informada está fora da embalagem de venda", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the flag as "1" or "0" on the item row identified by the launch number and material
    ''' code, then calls GravarMD5 with the same WHERE condition so it runs against the updated row.
    ''' </summary>
    Private Sub ValidarDescontoQuantidadeItem(comando As Boolean)
        Try
            If Not IsNumeric(ed_Lancamento.Text) OrElse Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET X_DESCONTO_QUANTIDADE = {If(comando = False, "0", "1")} WHERE CD_LANCAMENTO = {ed_Lancamento.Text} AND CD_MATERIAL = {txt_Produto.Text}")
            Procedures.GravarMD5($"CD_LANCAMENTO = {ed_Lancamento.Text} AND CD_MATERIAL = {txt_Produto.Text}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
            ' The shared flag is cleared whatever value of comando was written.
            X_Desconto_Quantidade = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The four txt_VlTotal handlers carry no Handles clause, so they run only if attached with
    ''' AddHandler or called directly; they act on ed_VlTotal.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)
        ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs)
        SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_AliquotaIPI_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaIPI.GotFocus
        ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.", 0)
    End Sub

    Private Sub txt_AliquotaIPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaIPI_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaIPI.LostFocus
        SemFocus(Me, txt_AliquotaIPI, 1)
    End Sub

    Private Sub txt_AliquotaIPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating
        Try
            If txt_AliquotaIPI.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' A change of IPI rate is followed by recomputing the ST unit value, after the fields
            ' are formatted.
            AtualizarValorUnitarioSt()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_PrReducao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrReducao.GotFocus
        ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.", 0)
    End Sub

    Private Sub txt_PrReducao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrReducao.LostFocus
        Try

            SemFocus(Me, txt_PrReducao, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrReducao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating
        Try
            If txt_PrReducao.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' The ICMS base reduction feeds the same ST recalculation as the IPI rate.
            AtualizarValorUnitarioSt()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' This handler also has no Handles clause. The saldo label is updated before the empty check,
    ''' so it runs even for a blank code.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim X_Consulta As String
        Const _Tabela As String = "DBO.SEL_VENDEDORES_PESQUISA_SIMPLIFICADA"
        Dim TbGeral As ADODB.Recordset = Nothing

        '// Atualizar Labels de saldo Vendedor
        Call Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)


        Try
            If txt_Vendedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Vendedor.Text) Then
                ' The status text is set on frm_Principal, and DoEvents lets it repaint before the
                ' query blocks.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                TbGeral = New ADODB.Recordset
                With TbGeral

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch filter accepts a null DS_FILIAIS_ACESSO, or the branch code
                    ' stored alone, in the middle, at the start or at the end of a semicolon list;
                    ' for example, branch 3 matches "1;3;5" through "%;3;%".
                    X_Consulta = "SELECT DS_ENTIDADE, PR_COMISSAO, CD_ALMOXARIFADO, DS_ALMOXARIFADO FROM " & _Tabela & " WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND " & "(DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral, X_Consulta)
                    X_Consulta = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Only an unknown code cancels validation and keeps focus on the field; an
                        ' empty or non-numeric code only shows the error icon.
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                        ' The commission is chosen in order: a positive value already typed is
                        ' kept, then the client's commission, and only if the result is still 0 or
                        ' less, the seller's PR_COMISSAO.
                        Call Get_Comissao_Cliente()

                        If IsNumeric(txt_PrComissao.Text) Then
                            If CDbl(txt_PrComissao.Text) <= 0 Then
                                If CDbl(TbGeral.Fields("PR_COMISSAO").Value) > 0 Then
                                    txt_PrComissao.Text = TbGeral.Fields("PR_COMISSAO").Value
                                End If
                            End If
                        End If


                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                        ' The seller's warehouse wins; the default warehouse is used only when its
                        ' code is numeric, otherwise the warehouse fields are left as they were.
                        If Not IsDBNull(.Fields("CD_ALMOXARIFADO").Value) Then

                            txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                            lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value

                        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then


                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao

                        End If

                    End If
                    .Close()
                    TbGeral = Nothing
                End With
            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The State bit test closes the recordset only if it is actually open, since the error
            ' may occur before or after Abrir_RecordSet.
            If TbGeral IsNot Nothing AndAlso (TbGeral.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then TbGeral.Close()
            TbGeral = Nothing
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills txt_PrComissao from the client's PR_COMISSAO_VENDEDOR only when no positive commission
    ''' is present and the client code is numeric; a result of 0 or less leaves the field unchanged.
    ''' </summary>
    Private Sub Get_Comissao_Cliente()
        Try
            If IsNumeric(txt_PrComissao.Text) Then
                If CDbl(txt_PrComissao.Text) > 0 Then
                    Exit Sub
                End If
            End If

            ' The status text goes to this form's own st_Status, not to frm_Principal's as in the
            ' seller validation.
            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim Pr_Comissao As String = 0

            If Not IsNumeric(ed_Cliente.Text) Then
                Exit Sub
            End If

            Pr_Comissao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_COMISSAO_VENDEDOR", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & ed_Cliente.Text, "", "")

            If CDbl(Pr_Comissao) > 0 Then
                txt_PrComissao.Text = Pr_Comissao
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome and the caption are set before the search form opens, which receives the
            ' key "frm_Vendedor".
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then 'F5
                ' The key press reuses the click handler, so the key and the button open the same
                ' seller search.
                btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Defaults to False, which selects the decimal key filter in the quantity KeyPress handler.
    ''' </summary>
    Private X_Unidade_Inteira As Boolean

End Class
