' Event handlers for the counter-order form's value fields: other charges, discount, unit price in
' foreign currency and in local currency, quantity and total. Keystrokes pass through
' Funcoes.NumerosD or Funcoes.Numeros. Focus changes go to Procedures.ComFocus and
' Procedures.SemFocus. The Validating handlers apply the business rules: discount limits, currency
' conversion, the minimum sale price, stock and sale packaging. Discount and minimum-price checks
' share one hand-off: they write a caller tag to Variaveis.frm_Chamou, show frm_Autoriza_Credito,
' then read Variaveis.X_Autorizou_Credito. Get_Tabela_Preco resolves the client's price table and
' fills the unit price.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports System.Net.Mail
Imports System.Data.Common
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.TalsaRo
Imports System.Data.Linq.SqlClient

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Eventos Desenvolvidos"

    ''' <summary>
    ''' Key filter for the other-charges field. When Verifica_Itens returns True the key is marked
    ''' handled. In every case the character is then replaced by what Funcoes.NumerosD returns for
    ''' it, given the focused control's current text.
    ''' </summary>
    Private Sub txt_VlOutras_KeyPress(sender As Object, _
                                      e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras.KeyPress


        e.Handled = Verifica_Itens()


        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, _
                                       e As System.EventArgs) Handles txt_VlOutras.LostFocus


        ' Every LostFocus handler here makes this same call shape: the form, the control and the
        ' flag 1.
        Call Procedures.SemFocus(Me, txt_VlOutras, 1)

    End Sub

    Private Sub txt_VlOutras_Validating(ByVal sender As Object, _
                                             ByVal e As CancelEventArgs) Handles txt_VlOutras.Validating

        Try
            ' If the field still holds the value in Variaveis.txt_DescCampo, nothing is formatted.
            ' None of the Validating handlers in this file set e.Cancel, so focus always moves on.
            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()


        Catch ex As Exception
            ' Every catch block in this file handles errors this way: it sends the exception
            ' message plus the current method name, with the form name, to Procedures.Trata_Erros
            ' and goes no further.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, _
                                        e As System.EventArgs) Handles txt_VlDesconto.GotFocus

        ' Every GotFocus handler passes ComFocus the form, the control, a hint text and 0.
        Call Procedures.ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)


    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, _
                                        e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress


        ' The discount key is blocked first by Verifica_Itens. Only when that lets it through is
        ' Funcoes.Validar_Desconto_Cabecalho_Item asked, with the item-discount total
        ' Vl_Desconto_Itens. Either check returning True suppresses the key.
        e.Handled = Verifica_Itens()

        If Not e.Handled Then


            e.Handled = Funcoes.Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)

        End If

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, _
                                         e As System.EventArgs) Handles txt_VlDesconto.LostFocus

        Call Procedures.SemFocus(Me, txt_VlDesconto, 1)

    End Sub

    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, _
                                               ByVal e As CancelEventArgs) Handles txt_VlDesconto.Validating

        Try

            ' Counts the rows in TBL_PEDIDOS_ITENS for the order number shown in lbl_Cod,
            ' defaulting to 0. The order counts as having items only when the count is above zero.
            Dim possuiItens As Boolean = Funcoes.retornarValorConsulta(Of Integer)($"SELECT COUNT(*) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {lbl_Cod.Text}", 0, False) > 0

            ' The installment recalculation method is refreshed from the payment method only when
            ' all three hold: the order has items, the text differs from Variaveis.txt_DescCampo,
            ' and txt_Codigo is numeric. This happens before ValidarRegrasFormaPagamento runs.
            If possuiItens AndAlso Variaveis.txt_DescCampo <> txt_VlDesconto.Text AndAlso IsNumeric(txt_Codigo.Text) Then

                Me.RecalcularParcelas = Funcoes.ObterMetodoRecalcularParcelas(Me.txt_FrPagto.Text)

            End If

            ' Payment method rules run before the Variaveis.txt_DescCampo check below, so they are
            ' applied even when the discount field was left untouched.
            ValidarRegrasFormaPagamento()


            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Return

            Formata_Campos()

            ' Zerar_Desconto_Cabecalho_Item receives the header discount text, the item-discount
            ' total, the order code and 5. It runs before any limit check on the discount.
            Call Funcoes.Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 5)
            ' A discount above the invoice total is refused outright. For example, 150 against a
            ' total of 120 resets both value and percentage to 0, refocuses the field, reformats
            ' and exits, so the payment-method cap is never consulted.
            If CDbl(txt_VlDesconto.Text) > _
                CDbl(ed_VlTotalNF.Text) Then

                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", _
                       MsgBoxStyle.Exclamation, _
                       My.Application.Info.Title)

                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0

                txt_VlDesconto.Focus()

                Formata_Campos()

                Exit Sub

            End If

            ' Records that the discount went over the payment method's cap and was authorized.
            ' When it is set, the percentage check at the end is skipped.
            Dim desconto_Maior_Autorizado As Boolean = False

            Dim vl_Maximo_Desconto As String = "" 'Limita o Desconto Maximo da Forma de Pagamento

            If IsNumeric(txt_FrPagto.Text) Then

                ' The cap comes from VL_MAXIMO_DESCONTO of the current payment method. It is only
                ' looked up when the payment code is numeric; otherwise the string stays empty.
                vl_Maximo_Desconto = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

            End If

            ' A missing or non-numeric cap becomes 0, and a cap of 0 means no limit. For example,
            ' with a cap of 50 a discount of 80 raises the message and asks for authorization,
            ' while with a cap of 0 any discount passes.
            If Not IsNumeric(vl_Maximo_Desconto) Then vl_Maximo_Desconto = 0


            If CDbl(vl_Maximo_Desconto) > 0 Then

                If CDbl(txt_VlDesconto.Text) > CDbl(vl_Maximo_Desconto) Then

                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                           "Valor Máximo de Desconto Configurado: " & vl_Maximo_Desconto, _
                           MsgBoxStyle.Exclamation, _
                           My.Application.Info.Title)

                    desconto_Maior_Autorizado = True

                    ' The request is tagged in the shared Variaveis.frm_Chamou with the form name
                    ' plus "_Desconto" before frm_Autoriza_Credito is shown. The answer is read
                    ' back from Variaveis.X_Autorizou_Credito.
                    Variaveis.frm_Chamou = Me.Name & "_Desconto"

                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    ' When authorization is denied, the percentage and the value both go back to
                    ' 0, focus returns to the field, and the handler exits.
                    If Not Variaveis.X_Autorizou_Credito Then

                        txt_PrDesconto.Text = 0

                        txt_VlDesconto.Text = 0

                        txt_VlDesconto.Focus()

                        Formata_Campos()

                        Exit Sub

                    End If

                End If

            End If

            Formata_Campos()

            ' An over-cap discount that was authorized stops here, so
            ' Get_Verifica_Percentual_Desconto_FrPagto never sees it.
            If desconto_Maior_Autorizado Then Exit Sub

            ' Discounts within the cap, or with no cap, are finally checked against the payment
            ' method's percentage with the arguments False, True and 0.
            Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 0)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, _
                                              e As System.EventArgs) Handles txt_VlUnitario_Moeda.GotFocus

        Call Procedures.ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)

    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, _
                                              e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress

        ' Unlike the other-charges and discount fields, this key filter has no Verifica_Itens
        ' gate; only NumerosD is applied.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, _
                                               e As System.EventArgs) Handles txt_VlUnitario_Moeda.LostFocus

        Call Procedures.SemFocus(Me, txt_VlUnitario_Moeda, 1)


    End Sub

    Private Sub txt_VlUnitario_Moeda_Validating(ByVal sender As Object, _
                                                     ByVal e As CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating

        Try

            If txt_VlUnitario_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Converts the foreign-currency price to local currency by multiplying by
            ' txt_VlCotacao, for example 10 × 5.2 = 52, and clears the error icon. Non-numeric
            ' text leaves the local price as it was but still reformats the fields.
            If IsNumeric(txt_VlUnitario_Moeda.Text) Then

                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(txt_VlCotacao.Text)

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, _
                                              "", ErrorIconAlignment.MiddleLeft)

            End If

            Formata_Campos()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, _
                                              e As System.EventArgs) Handles txt_VlUnitario.GotFocus

        Call Procedures.ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)

    End Sub

    Private Sub txt_VlUnitario_KeyDown(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown

        ' Enter saves the item from this field only while the reduction percentage field is
        ' disabled and the reason field is hidden. Once Get_Valor_Minimo_Venda reveals the reason
        ' field, this shortcut is off.
        If Not txt_PrReducao.Enabled AndAlso _
           Not txt_Motivo_VlUnitario.Visible Then


            If e.KeyCode = Keys.Enter Then

                Formata_Campos()

                If MsgBox("Confirma Gravar o Item?", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                          My.Application.Info.Title) = MsgBoxResult.Yes Then Call GravarItens()

            End If

        End If

    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, _
                                              e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress

        ' Without a numeric product code the key is marked handled, but the character is still
        ' passed through NumerosD afterwards.
        If Not IsNumeric(txt_Produto.Text) Then e.Handled = True
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, _
                                         e As System.EventArgs) Handles txt_VlUnitario.LostFocus

        Call Procedures.SemFocus(Me, txt_VlUnitario, 1)

    End Sub

    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, _
                                               ByVal e As CancelEventArgs) Handles txt_VlUnitario.Validating
        ' isEvento marks that VlUnitarioValidating was reached from the Validating event; only
        ' that path zeroes the ST unit value. The flag is not cleared here.
        isEvento = True
        VlUnitarioValidating()

    End Sub

    ''' <summary>
    ''' Shared unit-price validation. It back-fills the foreign-currency price, resets the
    ''' authorization flag, recomputes the item total, then runs the minimum-sale-price check
    ''' against the price table currently in lbl_Tabela_Preco.
    ''' </summary>
    Private Sub VlUnitarioValidating()
        Try

            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then Return
            ' Runs only when a foreign-currency price is already present. That price is recomputed
            ' from the local one by dividing by the latest positive quote for txt_Moeda, ordered
            ' by DT_COTACAO descending. It defaults to 1 when txt_Moeda is not numeric or no quote
            ' exists. For example, 52 / 5.2 = 10. This is the reverse of the conversion in
            ' txt_VlUnitario_Moeda_Validating.
            If CDbl(Me.txt_VlUnitario_Moeda.Text) > 0 Then

                Dim MoedaCotacao As Decimal = 1

                If IsNumeric(txt_Moeda.Text) Then

                    MoedaCotacao = Funcoes.retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {txt_Moeda.Text} ORDER BY DT_COTACAO DESC ", 1, False)

                End If

                txt_VlUnitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / CDbl(MoedaCotacao)

            End If

            Call Formata_Campos()

            ' Cleared before the minimum-price check so that Get_Valor_Minimo_Venda starts from
            ' False. Otherwise an approval granted earlier, for example for the discount, would
            ' still be set.
            Variaveis.X_Autorizou_Credito = False
            ' Only a positive price clears the error icon and recalculates the item total through
            ' CalculaValorTotalItemValorMetragem; zero or negative prices skip both.
            If CDbl(txt_VlUnitario.Text) > 0 Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_VlUnitario, _
                                              "", ErrorIconAlignment.MiddleLeft)
                CalculaValorTotalItemValorMetragem()
            End If

            ' lbl_Tabela_Preco holds the price table code only while Get_Valor_Minimo_Venda reads
            ' it, and is blanked right after. If txt_Tabela_Preco is not numeric, the label keeps
            ' its previous content, such as a code written by Get_Tabela_Preco.
            If IsNumeric(txt_Tabela_Preco.Text) Then lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text

            Call Get_Valor_Minimo_Venda()

            lbl_Tabela_Preco.Text = ""

            ' Application.DoEvents lets pending window messages run before the handler returns.
            If isEvento Then txt_ValorUnitarioSt.Text = "0"
            Application.DoEvents()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills txt_VlUnitario from the client's price table. It first tries a row for the product
    ''' that matches the payment method or the wallet, then falls back to a row with neither. It
    ''' does nothing unless both product and client codes are numeric.
    ''' </summary>
    Private Sub Get_Tabela_Preco()

        Dim RsRecordSet As New Recordset

        Try

            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."

            Application.DoEvents()

            Dim Sql As String = ""

            Dim strFiltroMoeda As String = String.Empty

            ' Localiza Tabela de Preco do Cliente

            With RsRecordSet
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used so RecordCount reflects the real row count, which
                ' every branch below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_TABELA_PRECO, CD_MOEDA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Cliente.Text

                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                                    Me.Name, _
                                                    0, _
                                                    RsRecordSet, _
                                                    Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    ' When the client has a currency, every item query below is restricted to rows
                    ' of that CD_MOEDA; otherwise any currency matches.
                    If Not IsDBNull(.Fields("CD_MOEDA").Value) Then


                        strFiltroMoeda = " AND " & _
                                        "(" & _
                                        "CD_MOEDA = " & .Fields("CD_MOEDA").Value & _
                                        ") "

                    End If

                    ' When the client has no table code of its own, the recordset is reopened on
                    ' SEL_ENTIDADES_TABELA_PRECOS filtered by branch, company and client. The
                    ' RecordCount test below then applies to that result.
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()

                        Sql = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE " & _
                            "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND " & _
                            "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND " & _
                            "CD_ENTIDADE = " & txt_Cliente.Text

                        Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                                            Me.Name, _
                                                            0, _
                                                            RsRecordSet, _
                                                            Sql)
                        Sql = String.Empty

                    End If

                End If

                ' Reached with either the client row or the fallback view row. If neither gives a
                ' numeric table code, the price is left unchanged and only the status text is
                ' reset.
                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then

                        Dim X_Tabela_Preco As Long = CLng(.Fields("CD_TABELA_PRECO").Value)

                        ' Starts True and turns False on any miss in the payment-method lookup,
                        ' which sends control to the generic lookup.
                        Dim X_Encontrou As Boolean = True

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."

                        Application.DoEvents()

                        .Close()

                        ' The specific lookup needs both the wallet and the payment code to be
                        ' numeric. A row matches on either of them, and only the row the recordset
                        ' is positioned on after opening is used.
                        If IsNumeric(txt_Carteira.Text) And _
                            IsNumeric(txt_FrPagto.Text) Then

                            Sql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE " & _
                              "CD_TABELA_PRECO = " & X_Tabela_Preco & " AND " & _
                              "CD_MATERIAL = " & txt_Produto.Text & " AND " & _
                              "(CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " OR " & _
                              "CD_CARTEIRA = " & txt_Carteira.Text & ") " & _
                              strFiltroMoeda


                            Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                                                Me.Name, _
                                                                0, _
                                                                RsRecordSet, _
                                                                Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                ' A price of zero or less counts as not found. On a hit, the table
                                ' code goes to the label and to Cod_Tabela_Preco_Validar, the
                                ' price is written, and a numeric row currency calls
                                ' Get_Cotacao_Moeda_Tabela_Preco with the issue date and that
                                ' price.
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then

                                    lbl_Tabela_Preco.Text = X_Tabela_Preco

                                    Cod_Tabela_Preco_Validar = X_Tabela_Preco

                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                                    If IsNumeric(.Fields("CD_MOEDA").Value) Then

                                        Call Procedures.Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, _
                                                                                           txt_DtEmissao.Text, _
                                                                                           txt_VlUnitario.Text)

                                    End If

                                Else

                                    X_Encontrou = False

                                End If

                            Else
                                X_Encontrou = False

                            End If

                        Else

                            X_Encontrou = False

                        End If

                        ' The generic fallback reads rows with neither payment method nor wallet.
                        ' A zero price here leaves txt_VlUnitario untouched, and there is no
                        ' further fallback.
                        If Not X_Encontrou Then


                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."

                            Application.DoEvents()

                            Fechar_Recordset(RsRecordSet)

                            Sql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE " & _
                                  "CD_TABELA_PRECO = " & X_Tabela_Preco & " AND " & _
                                  "CD_MATERIAL = " & txt_Produto.Text & " AND " & _
                                  "CD_FORMA_PAGAMENTO IS NULL AND " & _
                                  "CD_CARTEIRA IS NULL " & strFiltroMoeda


                            Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                                                Me.Name, _
                                                                0, _
                                                                RsRecordSet, _
                                                                Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then

                                    lbl_Tabela_Preco.Text = X_Tabela_Preco

                                    Cod_Tabela_Preco_Validar = X_Tabela_Preco

                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                                    If IsNumeric(.Fields("CD_MOEDA").Value) Then

                                        Call Procedures.Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, _
                                                                                           txt_DtEmissao.Text, _
                                                                                           txt_VlUnitario.Text)

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

                ' Closes the recordset if it is still open; the catch block closes it through
                ' Fechar_Recordset instead.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                RsRecordSet = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Fechar_Recordset(RsRecordSet)

            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when there is no numeric product, when the price meets the minimum, or when a
    ''' below-minimum price was both authorized and given a reason. Otherwise it returns False. If
    ''' an exception occurs, the function returns the Boolean default, False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean

        Try

            Formata_Campos()

            If Not IsNumeric(txt_Produto.Text) Then Return True

            ' The current price is checked against the minimum. It uses the price table in
            ' lbl_Tabela_Preco, the wallet and the payment method, with the fixed arguments False,
            ' 0 and True.
            If Not Funcoes.Verifica_Valor_Minimo(Me.txt_Produto.Text, CDbl(Me.txt_VlUnitario.Text), _
                                         Me.lbl_Tabela_Preco.Text, _
                                         Me.txt_Carteira.Text, _
                                         Me.txt_FrPagto.Text, _
                                         False, 0, True) Then

                ' A below-minimum price is tagged "_Valor_Minimo_Venda" in Variaveis.frm_Chamou
                ' before the authorization form is shown.
                Variaveis.frm_Chamou = Me.Name & "_Valor_Minimo_Venda"

                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' A denial marks the price field with an error, and an approval clears it. In both
                ' cases the reason field is revealed next.
                If Not Variaveis.X_Autorizou_Credito Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                    txt_VlUnitario, _
                                                    "Valor de Venda Informado Menor que o Minimo Permitido.", _
                                                    ErrorIconAlignment.MiddleLeft)
                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                    txt_VlUnitario, _
                                                    "", _
                                                    ErrorIconAlignment.MiddleLeft)

                End If

                ' Showing the reason field also turns off the Enter-to-save shortcuts in the unit
                ' price and quantity KeyDown handlers.
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True

                If Trim(txt_Motivo_VlUnitario.Text) = "" Then

                    ' An empty reason gets its own error icon, independent of whether
                    ' authorization was granted.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                  txt_Motivo_VlUnitario, _
                                                  "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", _
                                                  ErrorIconAlignment.MiddleLeft)
                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                  txt_Motivo_VlUnitario, _
                                                  "", _
                                                  ErrorIconAlignment.MiddleLeft)

                End If

                If txt_Motivo_VlUnitario.Visible Then txt_Motivo_VlUnitario.Focus()

                If Variaveis.X_Autorizou_Credito And Trim(txt_Motivo_VlUnitario.Text) <> "" Then

                Else

                    Return False

                End If

            Else

                ' A price at or above the minimum clears and hides the reason field and its label,
                ' and removes both error icons.
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_VlUnitario, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Motivo_VlUnitario, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)

            End If

            ' The shared flag is reset on every path that returns True.
            Variaveis.X_Autorizou_Credito = False

            Return True


        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Function

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, _
                                               ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus

        Call Procedures.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)

    End Sub

    Private Sub txt_NrQuantidade_KeyDown(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown


        ' Enter saves from the quantity field only when the reduction and unit price fields are
        ' both disabled and no reason is pending. While the unit price is enabled, saving is left
        ' to its own KeyDown.
        If Not txt_PrReducao.Enabled AndAlso _
           Not txt_VlUnitario.Enabled AndAlso _
           Not txt_Motivo_VlUnitario.Visible Then

            If e.KeyCode = Keys.Enter Then

                Formata_Campos()

                If MsgBox("Confirma Gravar o Item?", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                          My.Application.Info.Title) = MsgBoxResult.Yes Then Call GravarItens()

            End If

        End If

    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, _
                                               e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress

        If Not IsNumeric(txt_Produto.Text) Then e.Handled = True

        ' X_Unidade_Inteira selects the filter: integer units use Funcoes.Numeros without the
        ' current text, and all other units use NumerosD.
        If Not X_Unidade_Inteira Then

            e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

        Else

            e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

        End If

    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus

        Call Procedures.SemFocus(Me, txt_NrQuantidade, 1)

    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, _
                                                 ByVal e As CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try

            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' The item total is recalculated before the positive-quantity test, so a quantity of
            ' zero still updates the total.
            Call CalculaValorTotalItemValorMetragem()
            If CDbl(txt_NrQuantidade.Text) > 0 Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_NrQuantidade, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)

                ' The operation nature from Busca_Natureza is kept in Cod_CME and passed to the
                ' stock check.
                Cod_CME = Busca_Natureza()

                If IsNumeric(txt_Produto.Text) Then

                    ' Stock is checked only when the product code is numeric and X_Valida_Estoque
                    ' is set.
                    If X_Valida_Estoque Then

                        ' The quantity is sent formatted with seven decimal places, for example 3
                        ' becomes 3.0000000 in the current culture. A failure marks the warehouse
                        ' field, not the quantity, and exits before the packaging check.
                        If Not Funcoes.Verifica_Estoque_Material(Cod_CME, _
                                                                     txt_Produto.Text, _
                                                                     Variaveis.Codigo_Filial, _
                                                                     Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), _
                                                                     txt_Lote.Text, _
                                                                     txt_Almoxarifado.Text, _
                                                                     True, _
                                                                     False, _
                                                                     txt_Codigo.Text, _
                                                                     False) Then

                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                          txt_Almoxarifado, _
                                                          "Quantidade Solicitada Indisponível no Lote.", _
                                                          ErrorIconAlignment.MiddleLeft)
                            Exit Sub

                        End If

                    End If

                End If

                ValidaQuantidadeEmbalagem()

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads NR_EMBALAGEM_VENDA for the product. Only a positive packaging size is checked. A
    ''' quantity that fails Funcoes.QuantidadeEhMultiploDaEmbalagem triggers
    ''' Funcoes.SugerirQuantidadeMultiplas and an error icon on the quantity field.
    ''' </summary>
    Private Sub ValidaQuantidadeEmbalagem()

        Dim embalagemVenda = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT NR_EMBALAGEM_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text}")

        If embalagemVenda > 0 AndAlso Not Funcoes.QuantidadeEhMultiploDaEmbalagem(embalagemVenda, CDbl(txt_NrQuantidade.Text)) Then

            Call Funcoes.SugerirQuantidadeMultiplas(embalagemVenda, CDbl(txt_NrQuantidade.Text))

            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "Quantidade informada está fora da embalagem de venda", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub ed_VlTotal_GotFocus(sender As Object, _
                                         e As System.EventArgs) Handles ed_VlTotal.GotFocus

        Call Procedures.ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)


    End Sub

    Private Sub ed_VlTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_VlTotal.KeyPress

        ' The total field filters keys through NumerosD only, with no product or item gate.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

#End Region

End Class
