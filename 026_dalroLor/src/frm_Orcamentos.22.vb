' Fills an estimate's header from a customer's stored defaults, prints the estimate or its DAV
' document, and handles input on the freight code and discount fields. Get_Dados_Padrao_Cliente
' reads the customer row from SEL_CLIENTES over the shared CnBanco connection and copies codes
' into textboxes and descriptions into labels. Along the way it calls the freight and payment
' Validating handlers directly. It then lets Get_Configuracoes_Padrao_Entidade override those
' values, and finally resolves the authorized payment method, wallet and delivery address.
' Progress goes to frm_Principal's status bar, with Application.DoEvents so the text repaints
' before each blocking query.
Imports System.ComponentModel
Imports System.Reflection.MethodBase

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Private Sub Get_Dados_Padrao_Cliente()
        Try
            ' A non-numeric customer code, such as "" or "ABC", leaves before any query runs, so
            ' the form keeps whatever values it already shows.
            If IsNumeric(txt_Cliente.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim Rst_Clientes As New ADODB.Recordset
            Dim Sql_Clientes As String

            With Rst_Clientes

                .ActiveConnection = CnBanco
                ' A client-side cursor is used so RecordCount holds the real row count, which the
                ' "> 0" checks below depend on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql_Clientes = "SELECT CD_VENDEDOR_INDICADOR, CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TIPO_ORCAMENTO, DS_TIPO_ORCAMENTO, DS_OBS_NF, DS_OBS, CD_TABELA_PRECO, DS_TABELA_PRECO, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_VENDEDOR, DS_OBS, DS_EMAIL, CD_MOEDA, DS_MOEDA, X_ATIVO FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & txt_Cliente.Text

            End With

            ' The recordset is opened by Abrir_RecordSet, which receives the method name and form
            ' name along with the SQL text.
            Call Abrir_RecordSet(GetCurrentMethod().Name, Me.Name, 0, Rst_Clientes, Sql_Clientes)
            Sql_Clientes = String.Empty

            With Rst_Clientes

                If .RecordCount > 0 Then

                    ' A null price table leaves the current fields untouched. A non-null one is
                    ' shown only if TBL_TABELA_PRECOS reports it active; an inactive table blanks
                    ' both the code and the description.
                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                        Dim xAtv As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_ATIVO FROM TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = {Rst_Clientes.Fields("CD_TABELA_PRECO").Value}", False, False)
                        If xAtv Then
                            txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                            lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value & ""
                        Else
                            txt_Tabela_Preco.Text = ""
                            lbl_Tabela_Preco.Text = ""
                        End If
                    End If

                    ' When DS_OBS_NF is null, the existing txt_OBS text stays rather than being
                    ' cleared.
                    If IsDBNull(.Fields("DS_OBS_NF").Value) = False Then
                        txt_OBS.Text = .Fields("DS_OBS_NF").Value
                    End If

                    ' The wallet is copied only when it is numeric and ValidarCarteira returns a
                    ' positive value. Provider_Erro with an empty message is the pattern this form
                    ' uses on success.
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        If ValidarCarteira(.Fields("CD_CARTEIRA").Value) > 0 Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Carteira.Text = ""
                            lbl_Carteira.Text = ""
                        End If
                    End If

                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        If ValidarFormaDePagamento(.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            ' The payment code is also kept in CodigoFormaPagamento. The
                            ' Validating handler is then invoked directly with fresh arguments so
                            ' its side effects run now, without waiting for the control to lose
                            ' focus.
                            CodigoFormaPagamento = .Fields("CD_FORMA_PAGAMENTO").Value
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            txt_FrPagto_Validating(New Object(), New CancelEventArgs())
                            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_FrPagto.Text = ""
                            lbl_FrPagto.Text = ""
                        End If
                    End If

                    ' The order type falls back in steps: the customer's own type, then the form's
                    ' Cod_Tipo_Orcamento_Padrao if numeric, otherwise both fields are blanked.
                    If IsNumeric(.Fields("CD_TIPO_ORCAMENTO").Value) Then
                        txt_Tipo_Orcamento.Text = .Fields("CD_TIPO_ORCAMENTO").Value
                        lbl_Tipo_Orcamento.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                    Else
                        If IsNumeric(Cod_Tipo_Orcamento_Padrao) Then
                            txt_Tipo_Orcamento.Text = Cod_Tipo_Orcamento_Padrao
                            lbl_Tipo_Orcamento.Text = Ds_Tipo_Orcamento_Padrao
                        Else
                            txt_Tipo_Orcamento.Text = ""
                            lbl_Tipo_Orcamento.Text = ""
                        End If
                    End If

                    ' With a customer currency, the quote comes from the most recent positive
                    ' VL_COTACAO ordered by DT_COTACAO. Without one, and with txt_Moeda empty, the
                    ' quote resets to "0,0000" in comma-decimal form. A currency already typed is
                    ' left alone.
                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        txt_VlCotacao.Text = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {txt_Moeda.Text} ORDER BY DT_COTACAO DESC", 0, False)
                    Else
                        If txt_Moeda.Text.Trim = "" Then
                            txt_VlCotacao.Text = "0,0000"
                            txt_Moeda.Text = String.Empty
                            lbl_Moeda.Text = String.Empty
                        End If
                    End If
                    ' Get_Cotacao_Moeda runs in both branches, after the currency fields have been
                    ' settled.
                    Call Get_Cotacao_Moeda()

                    ' A seller configured for the user takes precedence over the customer's
                    ' CD_VENDEDOR. frm_Chamou is set to this form's name before the call.
                    If CodigoVendedorInternoConfigUsuario > 0 Then
                        frm_Chamou = Me.Name
                        Call ObterVendedorInternoConfiguracaoDoUsuario()
                    Else
                        If IsNumeric(Rst_Clientes.Fields("CD_VENDEDOR").Value) Then
                            txt_Vendedor.Text = Rst_Clientes.Fields("CD_VENDEDOR").Value
                        End If
                    End If

                    ClienteAtivo = .Fields("X_ATIVO").Value

                    ' If neither source produced a numeric seller, the user's own
                    ' Codigo_Usuario_Vendedor is used when positive.
                    If IsNumeric(txt_Vendedor.Text) = False Then
                        If Codigo_Usuario_Vendedor > 0 Then
                            txt_Vendedor.Text = Codigo_Usuario_Vendedor
                        End If
                    End If

                    ' The seller name is looked up only for a numeric code. If no entity row
                    ' matches, lbl_Vendedor keeps its previous text, while a non-numeric code
                    ' blanks txt_Vendedor.
                    If IsNumeric(txt_Vendedor.Text) = True Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                        Dim Rst_Vendedor As New ADODB.Recordset
                        Dim Sql_Vendedor As String

                        With Rst_Vendedor

                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Sql_Vendedor = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text

                        End With

                        Call Abrir_RecordSet(GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor, Sql_Vendedor)
                        Sql_Vendedor = String.Empty

                        With Rst_Vendedor
                            If .RecordCount > 0 Then
                                lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            End If
                            .Close()
                        End With
                        Rst_Vendedor = Nothing

                    Else

                        txt_Vendedor.Text = ""

                    End If

                    ' The referring seller gets its description from TBL_ENTIDADES. Unlike the
                    ' main seller, its label is cleared when the code is missing or not found.
                    If IsNumeric(.Fields("CD_VENDEDOR_INDICADOR").Value) Then

                        txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."
                        Application.DoEvents()

                        Dim Rst_Vendedor As New ADODB.Recordset
                        Dim Sql_Vendedor As String

                        With Rst_Vendedor

                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Sql_Vendedor = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"

                        End With

                        Call Abrir_RecordSet(GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor, Sql_Vendedor)
                        Sql_Vendedor = String.Empty

                        With Rst_Vendedor

                            If .RecordCount > 0 Then
                                lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                lbl_Vendedor_Indicador_Venda.Text = ""
                            End If
                            .Close()

                        End With

                        Rst_Vendedor = Nothing

                    Else

                        lbl_Vendedor_Indicador_Venda.Text = ""

                    End If

                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then

                        txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

                    Else

                        txt_Transportador.Text = ""

                    End If

                    ' The redirect carrier is stored only in the Cd_Transportador_Redespacho
                    ' member, with String.Empty when the customer has none; no control shows it
                    ' here.
                    If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                        Cd_Transportador_Redespacho = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                    Else
                        Cd_Transportador_Redespacho = String.Empty
                    End If

                    If IsDBNull(.Fields("DS_EMAIL").Value) = False Then
                        txt_Email.Text = .Fields("DS_EMAIL").Value
                    End If

                    ' Freight falls back from the customer's CD_FRETE to Cod_Frete_Padrao and then
                    ' to 1. For example, a null CD_FRETE with a non-numeric default yields "1".
                    If IsNumeric(.Fields("CD_FRETE").Value) Then
                        txt_Frete.Text = .Fields("CD_FRETE").Value
                    Else
                        If IsNumeric(Cod_Frete_Padrao) Then
                            txt_Frete.Text = Cod_Frete_Padrao
                        Else
                            txt_Frete.Text = 1
                        End If
                    End If

                    ' DS_OBS appears in a modal message box, so loading pauses until the user
                    ' closes it.
                    If IsDBNull(.Fields("DS_OBS").Value) = False Then
                        MsgBox(.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                    End If

                    ' Clearing txt_DescCampo makes sure txt_Frete_Validating does not take its
                    ' early exit for an unchanged value, so the freight description is always
                    ' looked up here.
                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    txt_Frete_Validating(Me, e)

                    If IsNumeric(txt_Transportador.Text) = True Then

                        Dim Rst_Transportadora As New ADODB.Recordset
                        Dim Sql_Transportadora As String

                        With Rst_Transportadora

                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' The recordset's CD_TRANSPORTADOR matches txt_Transportador at this
                            ' point, since it was copied there when numeric. Only entities flagged
                            ' X_TRANSPORTADOR = 1 supply a name; otherwise the label is blanked.
                            Sql_Transportadora = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & Rst_Clientes.Fields("CD_TRANSPORTADOR").Value & ") AND (X_TRANSPORTADOR = 1)"

                        End With

                        Call Abrir_RecordSet(GetCurrentMethod().Name, Me.Name, 0, Rst_Transportadora, Sql_Transportadora)
                        Sql_Transportadora = String.Empty

                        With Rst_Transportadora

                            If .RecordCount > 0 AndAlso IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then
                                lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                            Else
                                lbl_Transportador.Text = ""
                            End If
                            .Close()

                        End With

                        Rst_Transportadora = Nothing

                    Else

                        lbl_Transportador.Text = ""

                    End If

                End If

                .Close()

            End With

            Rst_Clientes = Nothing

            Dim objDados As DataSet
            objDados = New DataSet

            ' Settings from Get_Configuracoes_Padrao_Entidade are applied second. Every numeric
            ' value in its first row overrides what the customer record set above, and non-numeric
            ' ones leave the earlier values in place.
            objDados = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If objDados.Tables.Count > 0 Then

                If objDados.Tables(0).Rows.Count > 0 Then

                    If IsNumeric(objDados.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString) Then
                        txt_Carteira.Text = objDados.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = objDados.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString
                    End If

                    If IsNumeric(objDados.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString) Then
                        txt_FrPagto.Text = objDados.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = objDados.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString
                    End If

                    If IsNumeric(objDados.Tables(0).Rows(0).Item("CD_FRETE").ToString) Then
                        txt_Frete.Text = objDados.Tables(0).Rows(0).Item("CD_FRETE").ToString
                        lbl_Frete.Text = objDados.Tables(0).Rows(0).Item("DS_FRETE").ToString
                    End If

                    If IsNumeric(objDados.Tables(0).Rows(0).Item("CD_TRANSPORTADOR").ToString) Then
                        txt_Transportador.Text = objDados.Tables(0).Rows(0).Item("CD_TRANSPORTADOR").ToString
                        lbl_Transportador.Text = objDados.Tables(0).Rows(0).Item("DS_TRANSPORTADOR").ToString
                    End If

                    ' With a user-configured seller, the seller Validating handler is also run so
                    ' its checks and label refresh follow the config lookup.
                    If CodigoVendedorInternoConfigUsuario > 0 Then
                        frm_Chamou = Me.Name
                        Call ObterVendedorInternoConfiguracaoDoUsuario()
                        txt_Vendedor_Validating(Me, New CancelEventArgs)
                    Else
                        If IsNumeric(objDados.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString) Then
                            txt_Vendedor.Text = objDados.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString()
                            lbl_Vendedor.Text = objDados.Tables(0).Rows(0).Item("DS_VENDEDOR").ToString()
                        End If
                    End If

                    If IsNumeric(objDados.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then
                        txt_Tabela_Preco.Text = objDados.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco.Text = objDados.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString
                    End If

                End If

            End If

            objDados = Nothing

            ' The payment and wallet labels are replaced by the descriptions these functions
            ' return. They receive the textbox, the current description and the customer code.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            ' Codigo_Pesquisado is read right after Get_Endereco_Entrega, which receives this
            ' form. The same code feeds the address description, the textbox and
            ' _codigoItemEnderecoEntrega.
            Call Get_Endereco_Entrega(txt_Cliente.Text, Me)
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Codigo_Pesquisado, txt_Cliente.Text)
            txtEnderecoEntrega.Text = Codigo_Pesquisado
            _codigoItemEnderecoEntrega = Codigo_Pesquisado

            ' The final payment validation passes Nothing as the event args, so that handler runs
            ' without a CancelEventArgs.
            txt_FrPagto_Validating(txt_FrPagto, Nothing)

        Catch Ex As Exception

            ' Any failure goes to Trata_Erros with the method name, and the fields filled before
            ' the error keep their values.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_ImprimirOrcamento_Click(sender As Object, e As EventArgs) Handles btn_ImprimirOrcamento.Click
        Call Relatorio(0)
    End Sub

    ''' <summary>
    ''' In PDV mode the DAV is refused if the document was already printed on the ECF, either as
    ''' non-fiscal or fiscal; the boolean passed to each check is True.
    ''' </summary>
    Private Sub btn_Imprimir_DAV_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_DAV.Click

        If X_PDV Then
            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then
                Exit Sub
            ElseIf Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                Exit Sub
            End If
        End If

        ' Merged estimates are refused with a message, after the ECF checks and before any report
        ' is built.
        If IsLancamentoMesclado() Then
            Call MsgBox("Orçamento Mesclado. Impossível Imprimir DAV.", vbInformation, My.Application.Info.Title)
            Exit Sub
        End If

        Call Relatorio_DAV()

    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus

        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)

    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus

        Call SemFocus(Me, txt_Frete, 1)

    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress

        ' The typed character is passed to Numeros as a char code, and the code it returns
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown

        Try

            ' The configurable search key Cd_Campo_Pesq opens the freight search, as the button
            ' would.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs)

        Try

            ' An empty code shows the required-field error but leaves e.Cancel unset, so focus can
            ' still leave the box. Only a numeric code with no match cancels, as set further down.
            If txt_Frete.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
            Else
                ' A value equal to txt_DescCampo skips the lookup, so the query runs only when the
                ' text differs from that stored value.
                If txt_Frete.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_Frete.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                    Application.DoEvents()

                    Dim Rst_Frete As New ADODB.Recordset
                    Dim Sql_Frete As String

                    With Rst_Frete

                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        Sql_Frete = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text

                    End With

                    Call Abrir_RecordSet(GetCurrentMethod().Name, Me.Name, 0, Rst_Frete, Sql_Frete)
                    Sql_Frete = String.Empty


                    With Rst_Frete

                        ' Setting e.Cancel keeps focus in txt_Frete until a code that exists in
                        ' TBL_FRETES is entered.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Frete.Text = .Fields("DS_FRETE").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                    End With

                    Rst_Frete = Nothing

                Else

                    lbl_Frete.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs)

        Try

            ' frm_Nome tells the shared search form which lookup is wanted, here the freight list
            ' for this form, before it is centered and shown.
            frm_Nome = Me.Name & "_Frete"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)

    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' When Verifica_Itens returns True the keystroke is swallowed. Otherwise the cascade label
        ' is cleared, "+" opens the cascade discount form, and Validar_Desconto_Cabecalho_Item
        ' decides whether the key is suppressed.
        e.Handled = Verifica_Itens()

        If Not e.Handled Then
            lbl_PrDesconto_Cascata.Text = ""
            If e.KeyChar = "+" Then
                frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
            End If

            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If

        ' NumerosD receives the key code together with the active control's current text, and its
        ' result replaces the character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)

    End Sub

End Class
