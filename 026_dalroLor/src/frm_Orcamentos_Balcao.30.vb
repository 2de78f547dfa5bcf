' Handles discount entry, code lookup and payment details on the counter budget form. The value
' box and the percentage box each check a new discount against the budget total or 100 percent,
' against the payment method's configured ceiling (with an optional authorization prompt) and
' against promotional items, and then fill in the other box from a product and service base. That
' base is chosen by the company and branch setting NR_METODO_DESCONTO_RATEADO. The handlers pass
' state through the shared Variaveis module, chiefly txt_DescCampo, frm_Chamou,
' X_Autorizou_Credito and Codigo_Pesquisado, before opening other forms or calling Localizar to
' reload the budget.
Imports ADODB
Imports System.ComponentModel

Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidades
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.DBO

Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.PedidosVenda

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ' NR_METODO_DESCONTO_RATEADO, as cmbMetodoDescontoRateado lists it: both, products, services.
    Private Enum MetodoDescontoRateado
        ''' <summary>
        ''' Splits the discount over both products and services; the ISNULL in the configuration
        ''' query maps a missing setting to this value.
        ''' </summary>
        Cabecalho = 0
        ApenasProdutos = 1
        ApenasServicos = 2
    End Enum

#Region " Controles Genéricos "


#End Region

#Region " Controles de Acesso a Dados "

#End Region

#Region " Áreas de Desenvolvimento Específico "

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a budget that already has a numeric code has a change log, so an unsaved record
        ' opens nothing.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress

        ' Verifica_Itens decides first whether the key is swallowed; the header-versus-item
        ' discount check runs only when it did not block the key.
        e.Handled = Verifica_Itens()
        If e.Handled = False Then
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If

        ' Runs even when Handled is already True, so the character is always passed through
        ' Numerosd together with the current text of the active control.
        e.KeyChar = Convert.ToChar(Numerosd(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, txt_VlDesconto, 1)
    End Sub


    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating

        Try

            ' Parcel recalculation is flagged only when the budget has saved items, the value
            ' differs from Variaveis.txt_DescCampo and txt_Codigo is numeric;
            ' ObterMetodoRecalcularParcelas returning 0 for the payment method turns it off.
            If retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {0}", lbl_Cod.Text), 0, False) > 0 Then
                If Variaveis.txt_DescCampo <> txt_VlDesconto.Text Then
                    If IsNumeric(txt_Codigo.Text) Then
                        RecalcularParcelas = If(ObterMetodoRecalcularParcelas(txt_FrPagto.Text) = 0, False, True)
                    End If
                End If
            End If

            ' An unchanged value skips every check and recomputation below, including the
            ' payment-method limit and the authorization prompt.
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

            ' Receives the new value, the item-level discounts and the budget code before any
            ' limit is checked, so it acts even if a later check resets the discount to zero.
            Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 7L)

            ' The promotional-item check runs when either promotional flag is off, and a False
            ' result ends validation without recomputing the percentage.
            If Not X_Permite_Desconto_Item_Promocao OrElse Not Variaveis.X_Ratear_Desconto_Produto_Promocao Then
                If Not ValidarDescontoItensPromocao() Then
                    Exit Sub
                End If
            End If

            Dim valorTotalSemDesconto As Decimal = Me._orcamentoRepositorio.ObterValorTotalSemDesconto(lbl_Cod.Text)

            ' The text is compared numerically with the undiscounted total from the repository;
            ' for example, a total of 500 rejects a discount of 501, zeroes both boxes and returns
            ' focus here.
            If txt_VlDesconto.Text > Convert.ToDouble(valorTotalSemDesconto) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            Dim X_Autoriza_Desc As Boolean = False
            Dim VL_MAXIMO As String = ""
            If IsNumeric(txt_FrPagto.Text) Then
                VL_MAXIMO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
            End If
            If Not IsNumeric(VL_MAXIMO) Then
                VL_MAXIMO = 0
            End If
            ' A ceiling of 0, or a non-numeric or missing VL_MAXIMO_DESCONTO, means the payment
            ' method sets no limit. With a ceiling of 50, a discount of 60 triggers the
            ' authorization form unless credit was already authorized.
            If VL_MAXIMO > 0 Then
                If Not Variaveis.X_Autorizou_Credito Then
                    If CDbl(txt_VlDesconto.Text) > VL_MAXIMO Then
                        MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                               "Valor Máximo de Desconto Configurado: " & VL_MAXIMO, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        ' Marks that an authorization was requested, which later suppresses
                        ' Get_Verifica_Percentual_Desconto_FrPagto at the end of this handler.
                        X_Autoriza_Desc = True
                        Variaveis.frm_Chamou = Me.Name & "_Desconto"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        ' The authorization form reports its outcome through
                        ' Variaveis.X_Autorizou_Credito, so the flag is read again after the form
                        ' closes.
                        If Not Variaveis.X_Autorizou_Credito Then
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            txt_VlDesconto.Focus()
                            Formata_Campos()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Dim metodoRateio = retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(NR_METODO_DESCONTO_RATEADO, 0) FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), 0, False)

            Dim vl_produtos As String = "0"
            Dim vl_servicos As String = "0"
            ' Setting 0 keeps both products and services in the base, 1 keeps only products and 2
            ' keeps only services; any other value leaves both at "0".
            Select Case metodoRateio
                Case MetodoDescontoRateado.Cabecalho
                    vl_produtos = ed_VlProdutos.Text
                    vl_servicos = ed_VlServicos.Text
                Case MetodoDescontoRateado.ApenasProdutos
                    vl_produtos = ed_VlProdutos.Text
                Case MetodoDescontoRateado.ApenasServicos
                    vl_servicos = ed_VlServicos.Text
            End Select

            Dim produtos_promocao As String = "0"
            Dim retorno As Boolean = True
            ' Promotional products are taken out of the base only when promotional items are not
            ' set to share in the spread discount, and never when the base is services only.
            If Not Variaveis.X_Ratear_Desconto_Produto_Promocao Then
                If metodoRateio <> MetodoDescontoRateado.ApenasServicos Then
                    For i As Long = 0 To dgv_Detalhamento.RowCount - 1
                        If Not IsDBNull(dgv_Detalhamento.Rows(i).Cells.Item("X_PROMOCAO").Value) AndAlso dgv_Detalhamento.Rows(i).Cells.Item("X_PROMOCAO").Value = 1 Then
                            ' The running sum is held as text; VB's + converts "0" and the Double
                            ' numerically, so the rows' VL_TOTAL values add up rather than
                            ' concatenate.
                            produtos_promocao += CDbl(dgv_Detalhamento.Rows(i).Cells.Item("VL_TOTAL").Value)
                        End If
                    Next

                    If Not IsNumeric(produtos_promocao) Then
                        produtos_promocao = 0
                    End If

                    ' All products are promotional when their total equals the product base. For
                    ' example, products 300 and promotions 300 cancel the discount, while products
                    ' 400 and promotions 100 only warn and leave a base of 300. This test also
                    ' applies when services exist in the base.
                    If CDbl(vl_produtos) = produtos_promocao Then
                        retorno = False
                        MsgBox("ATENÇÃO..." & vbNewLine &
                               "TODOS OS PRODUTOS ESTÃO EM PROMOÇÃO!" & vbNewLine &
                               "DESCONTO NÃO SERÁ CALCULADO!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    ElseIf produtos_promocao > 0 Then
                        MsgBox("ATENÇÃO..." & vbNewLine &
                               "O DESCONTO SERÁ CALCULADO SOMENTE AOS PRODUTOS SEM PROMOÇÃO!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
                End If
            End If

            If retorno Then
                vl_produtos = (vl_produtos - produtos_promocao)
                ' The percentage is the value over the net base. For example, a discount of 50
                ' over products 400 minus promotions 100 plus services 200 gives 50 / 500 * 100 =
                ' 10.00, shown with two decimals by the "Standard" format.
                txt_PrDesconto.Text = Format(((txt_VlDesconto.Text / (CDbl(vl_produtos) + vl_servicos)) * 100), "Standard")
                ' Clearing the cascade label marks the percentage as a plain figure, which is what
                ' txt_PrDesconto_Validating checks before it recomputes the value.
                lbl_PrDesconto_Cascata.Text = ""
                ValidarValorDescontoPermitido(vl_produtos, vl_servicos)
            Else
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
            End If

            Formata_Campos()

            If Not X_Autoriza_Desc Then
                ' The value box passes (False, True) here, while the percentage box passes (True,
                ' False).
                Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 0)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        ' Checks the items first, as in the value box, but the cascade label is cleared and the
        ' "+" shortcut handled regardless of the result.
        e.Handled = Verifica_Itens()

        lbl_PrDesconto_Cascata.Text = ""
        ' Typing "+" opens the cascade discount form, with frm_Chamou tagged "_Cabecalho" so that
        ' form knows a header discount called it; the "+" itself still passes through Numerosd
        ' below.
        If e.KeyChar = "+" Then
            Variaveis.frm_Chamou = Me.Name & "_Cabecalho"
            Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If

        If e.Handled = False Then
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If

        e.KeyChar = Convert.ToChar(Numerosd(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating

        Try

            ' The error icon is cleared before any check, so a message from an earlier attempt
            ' does not linger.
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

            If IsNumeric(lbl_Cod.Text) Then

                If retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {0}", lbl_Cod.Text), 0, False) > 0 Then
                    If Variaveis.txt_DescCampo <> txt_PrDesconto.Text Then
                        If IsNumeric(txt_Codigo.Text) Then
                            RecalcularParcelas = If(ObterMetodoRecalcularParcelas(txt_FrPagto.Text) = 0, False, True)
                        End If
                    End If
                End If

            End If

            Formata_Campos()

            ' Receives the percentage text rather than a value, with the same item discounts,
            ' budget code and 7L as the value handler.
            Zerar_Desconto_Cabecalho_Item(txt_PrDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 7L)


            If Not X_Permite_Desconto_Item_Promocao OrElse Not Variaveis.X_Ratear_Desconto_Produto_Promocao Then
                If Not ValidarDescontoItensPromocao() Then
                    Exit Sub
                End If
            End If


            ' Percentages above 100 are rejected and both boxes reset; 100 itself passes.
            If txt_PrDesconto.Text > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            Dim X_Autoriza_Desc As Boolean = False
            Dim PR_MAXIMO As String = ""
            If IsNumeric(txt_FrPagto.Text) Then
                PR_MAXIMO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
            End If
            If Not IsNumeric(PR_MAXIMO) Then
                PR_MAXIMO = 0
            End If
            ' PR_MAXIMO_DESCONTO works like the value ceiling. When it is 0 or non-numeric there
            ' is no limit; otherwise a percentage above it, without prior credit authorization,
            ' opens frm_Autoriza_Credito.
            If PR_MAXIMO > 0 Then
                If Not Variaveis.X_Autorizou_Credito AndAlso CDbl(txt_PrDesconto.Text) > PR_MAXIMO Then
                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                           "Percentual Máximo de Desconto Configurado: " & PR_MAXIMO, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    X_Autoriza_Desc = True
                    Variaveis.frm_Chamou = Me.Name & "_Desconto"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not Variaveis.X_Autorizou_Credito Then
                        txt_PrDesconto.Text = 0
                        txt_VlDesconto.Text = 0
                        txt_PrDesconto.Focus()
                        Formata_Campos()
                        Exit Sub
                    End If
                Else
                    ' Reached when a ceiling exists but the percentage is within it or credit is
                    ' already authorized; it only clears the error icon.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            Dim metodoRateio = retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(NR_METODO_DESCONTO_RATEADO, 0) FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), 0, False)

            Dim vl_produtos As String = "0"
            Dim vl_servicos As String = "0"
            Select Case metodoRateio
                Case MetodoDescontoRateado.Cabecalho
                    vl_produtos = ed_VlProdutos.Text
                    vl_servicos = ed_VlServicos.Text
                Case MetodoDescontoRateado.ApenasProdutos
                    vl_produtos = ed_VlProdutos.Text
                Case MetodoDescontoRateado.ApenasServicos
                    vl_servicos = ed_VlServicos.Text
            End Select

            Dim produtos_promocao As String = "0"
            Dim retorno As Boolean = True
            If Not Variaveis.X_Ratear_Desconto_Produto_Promocao Then
                ' Same base selection and promotional deduction as the value handler, so both
                ' boxes work from an identical base for the same budget.
                If metodoRateio <> MetodoDescontoRateado.ApenasServicos Then
                    For i As Long = 0 To dgv_Detalhamento.RowCount - 1
                        If Not IsDBNull(dgv_Detalhamento.Rows(i).Cells.Item("X_PROMOCAO").Value) AndAlso dgv_Detalhamento.Rows(i).Cells.Item("X_PROMOCAO").Value = 1 Then
                            produtos_promocao += CDbl(dgv_Detalhamento.Rows(i).Cells.Item("VL_TOTAL").Value)
                        End If
                    Next

                    If Not IsNumeric(produtos_promocao) Then
                        produtos_promocao = 0
                    End If

                    If CDbl(vl_produtos) = produtos_promocao Then
                        retorno = False
                        MsgBox("ATENÇÃO..." & vbNewLine &
                               "TODOS OS PRODUTOS ESTÃO EM PROMOÇÃO!" & vbNewLine &
                               "DESCONTO NÃO SERÁ CALCULADO!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    ElseIf produtos_promocao > 0 Then
                        MsgBox("ATENÇÃO..." & vbNewLine &
                               "O DESCONTO SERÁ CALCULADO SOMENTE AOS PRODUTOS SEM PROMOÇÃO!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
                End If
            End If

            ' Unlike the value handler, the promotional total is subtracted here even when retorno
            ' is False, though the result is then unused apart from the cascade path.
            vl_produtos = (vl_produtos - produtos_promocao)

            ' A filled cascade label means the cascade form has set the discount, so neither box
            ' is recomputed or zeroed here.
            If Trim(lbl_PrDesconto_Cascata.Text) = "" Then
                If retorno Then
                    ' The value is recomputed only when the percentage differs from
                    ' percentualDesconto. For example, 10 percent of products 300 plus services
                    ' 200 gives 500 * 0.10 = 50.
                    If Convert.ToDouble(CDec(txt_PrDesconto.Text)) <> percentualDesconto Then
                        txt_VlDesconto.Text = ((CDbl(vl_produtos) + vl_servicos) * (txt_PrDesconto.Text / 100))
                    End If
                    ValidarValorDescontoPermitido(vl_produtos, vl_servicos)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If
            End If

            Call Formata_Campos()

            ' Stores the computed value in Variaveis.txt_DescCampo, the variable
            ' txt_VlDesconto_Validating compares against first, so that handler can treat the
            ' value as unchanged and skip its own recomputation.
            If txt_PrDesconto.Text > 0 Then
                Variaveis.txt_DescCampo = txt_VlDesconto.Text
            End If

            If Not X_Autoriza_Desc Then
                Get_Verifica_Percentual_Desconto_FrPagto(True, False, 0)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros filters the key without the current text, unlike the decimal discount boxes,
        ' which use Numerosd.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Re-entering the same code does not repeat the search or reload the budget.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then

                Dim TbPesquisa As Recordset = New Recordset
                TbPesquisa.ActiveConnection = cnBanco
                ' A client-side cursor lets RecordCount below return the real number of rows.
                TbPesquisa.CursorLocation = CursorLocationEnum.adUseClient

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' Lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim usuarioRepositorio As UsuarioRepositorio = New UsuarioRepositorio(Me.Repositorio)
                Dim usuario As Usuario = usuarioRepositorio.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario))
                ' Administrators search across all branches of the company, while other users are
                ' held to the current branch. For example, code 15, company 1 and branch 2 for a
                ' non-administrator give "(CD_ORCAMENTO = 15) AND (CD_EMPRESA = 1) AND (CD_FILIAL
                ' = 2)".
                Dim where As String = String.Format("(CD_ORCAMENTO = {0}) AND (CD_EMPRESA = {1}) {2}", txt_Codigo.Text, Variaveis.Codigo_Empresa, IIf(usuario.Administrador, "", String.Format("AND (CD_FILIAL = {0})", Variaveis.Codigo_Filial)))


                ' A user linked to a salesperson sees only that salesperson's budgets when
                ' X_Bloquear_Visualizar_Orcamentos_Outros_Vendedores is set.
                If Variaveis.Codigo_Usuario_Vendedor > 0 AndAlso X_Bloquear_Visualizar_Orcamentos_Outros_Vendedores Then
                    where += " AND (CD_VENDEDOR = " & Variaveis.Codigo_Usuario_Vendedor & ")"
                End If

                Dim sql As String = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (" & where & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, sql)
                sql = String.Empty

                If TbPesquisa.RecordCount > 0 Then
                    ' Localizar reads the found code from Variaveis.Codigo_Pesquisado, so it must
                    ' be set before the call.
                    Variaveis.Codigo_Pesquisado = TbPesquisa.Fields.Item("CD_ORCAMENTO").Value
                    Call Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                           "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    If txt_Codigo.Enabled Then
                        txt_Codigo.Focus()
                    End If
                    ' A missed code is cleared and the form reset with Novo(0), because the box
                    ' only searches and never assigns a code.
                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If

                TbPesquisa.Close()
                TbPesquisa = Nothing

            End If

            ' The status is reset even for a non-numeric code, which skips the search entirely.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Orcamento_Click(sender As System.Object, e As System.EventArgs)
        Call Gera_Pedido()
    End Sub

    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        ' A numeric client code opens that client's record through the CHAMOU_CADASTRO marker;
        ' otherwise this form's name is recorded instead and no client code is passed.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Cliente.Text) Then
            Variaveis.Codigo_Pesquisado = txt_Cliente.Text
        Else
            Variaveis.frm_Nome = Me.Name
        End If
        Call Get_Tela_Padrao(0L)
    End Sub
#End Region

    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As EventArgs) Handles btnFormasMultiplasPagamento.Click
        Try

            ' A blocked record stops the button before anything is saved or opened.
            If Set_Registro_Bloqueado(True, 1, TbCabecalho, Me) Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                ' An unsaved budget is saved first, because the payments screen needs a budget
                ' code; if saving still leaves no numeric code, nothing opens.
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' Users with alter permission are offered a save only while btn_Editar is
                ' disabled; answering No opens the payments screen with the stored data.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Variaveis.frm_Chamou = Me.Name

            ' The payments screen is tied to this budget through the Orcamento origin, the
            ' company, branch and user codes and lbl_Cod.
            Dim viewModel As PagamentosViewModel = New PagamentosViewModel(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
                                                                           Variaveis.Codigo_Empresa,
                                                                           Variaveis.Codigo_Filial,
                                                                           lbl_Cod.Text,
                                                                           Variaveis.Codigo_Usuario,
                                                                           RepositorioBaseEmpresarial.ObterInstancia,
                                                                           True)

            IntegracaoWindowsForms.ChamarTela(Of PagamentosViewModel)(frm_Principal.boot, viewModel, "Integração ecommerce")

            ' After the payments screen closes, the budget is reloaded by the code in txt_Codigo,
            ' not lbl_Cod, so the form shows any changes made to the payments.
            Variaveis.Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        ' Shows the hint for the reason given when a unit price is below the minimum allowed.
        Call ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

End Class
