' Handles edits to an order's discount value and percentage, the order-code search, refreshing the
' order with the latest currency quotation, the change-history button and the
' indicating-salesperson code. The two discount validators mirror each other. Each decides whether
' installments must be recalculated, skips work when the text matches Variaveis.txt_DescCampo, and
' checks the payment method's configured cap, opening frm_Autoriza_Credito when the cap is
' exceeded. Each then derives the other field and stores that result back in
' Variaveis.txt_DescCampo. The lookups share one pattern: set the connection, open an ADODB
' recordset through Abrir_RecordSet, test RecordCount, then close it. Exceptions go to Trata_Erros
' with the handler name.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns an absolute discount into a percentage of a base chosen by the company configuration.
    ''' Example: with method 1 and products worth 200, a discount of 20 gives 10 in txt_PrDesconto.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Dim I As Integer, X_Autoriza As Boolean, Vl_Maximo_Desconto As String, Vl_Desc As Decimal

        Try

            ' recalcularParcelas is assigned only when the order already has items, the discount
            ' text differs from Variaveis.txt_DescCampo and txt_Codigo is numeric. In every other
            ' case it keeps whatever value it already had.
            If Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0}", lbl_Cod.Text), 0, False) > 0 Then
                If Variaveis.txt_DescCampo <> txt_VlDesconto.Text Then
                    If IsNumeric(txt_Codigo.Text) Then


                        recalcularParcelas = Not (Funcoes.ObterMetodoRecalcularParcelas(txt_FrPagto.Text) = 0)

                    End If
                End If
            End If

            ' Unchanged text means nothing was edited, so the cap check and the recomputation
            ' below are skipped.
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub
            Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 1)
            X_Autoriza = False : Vl_Maximo_Desconto = ""
            ' ISNULL makes a missing setting read as 0.
            I = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT ISNULL(NR_METODO_DESCONTO_RATEADO, 0) FROM TBL_CONFIGURACOES_PEDIDOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))

            ' Picks the percentage base: 1 uses products only, 2 uses services only, and any other
            ' value, including 0, uses products plus services.
            Select Case I
                Case 1
                    Vl_Desc = CType(ed_VlProdutos.Text, Double)
                Case 2
                    Vl_Desc = CType(ed_VlServicos.Text, Double)
                Case Else
                    Vl_Desc = CType(ed_VlServicos.Text, Double) + CType(ed_VlProdutos.Text, Double)
            End Select

            ' The cap is read only when the payment code is numeric. A missing or non-numeric
            ' result becomes 0 on the next line, and the check below treats 0 as no cap.
            If IsNumeric(txt_FrPagto.Text) Then Vl_Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "")
            If Not IsNumeric(Vl_Maximo_Desconto) Then Vl_Maximo_Desconto = 0
            If CType(Vl_Maximo_Desconto, Double) > 0 Then
                ' Example: with a cap of 50 and a discount of 60, the warning and authorization
                ' form appear. Without authorization the discount goes back to 0 and the handler
                ' leaves before the percentage is computed. X_Autoriza also suppresses the final
                ' payment-method check.
                If CType(txt_VlDesconto.Text, Double) > CType(Vl_Maximo_Desconto, Double) Then
                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Valor Máximo de Desconto Configurado: " & Vl_Maximo_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    X_Autoriza = True : Variaveis.frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then
                        txt_VlDesconto.Text = 0 : txt_VlDesconto.Focus() : Formata_Campos() : Exit Sub
                    End If
                End If
            End If

            ' A zero base yields 0 instead of a division by zero. Example: base 200 and discount
            ' 30 give 15.
            txt_PrDesconto.Text = If(Vl_Desc = 0, 0, (CType(txt_VlDesconto.Text, Double) / Vl_Desc) * 100)
            ' The derived percentage is stored only for positive discounts, so a later validation
            ' of the percentage field whose text still equals it exits early instead of
            ' recomputing the value.
            lbl_PrDesconto_Cascata.Text = "" : If CType(txt_VlDesconto.Text, Double) > 0 Then Variaveis.txt_DescCampo = txt_PrDesconto.Text
            Formata_Campos()
            ' Runs only when no authorization prompt was shown in this pass.
            If X_Autoriza = False Then Get_Verifica_Percentual_Desconto_FrPagto(False, True, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub
    Private Sub txt_PrDesconto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' Verifica_Itens decides first whether the key is blocked. Only when it is not does "+"
        ' open the cascade discount form, and Validar_Desconto_Cabecalho_Item can still block the
        ' key afterwards.
        e.Handled = Verifica_Itens()
        If e.Handled = False Then
            lbl_PrDesconto_Cascata.Text = "" : If e.KeyChar = "+" Then Variaveis.frm_Chamou = Me.Name : Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If
        ' Filtering through NumerosD happens whether or not the key was marked handled, and it
        ' uses the active control's current text.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub
    ''' <summary>
    ''' Mirror of the value handler: turns a percentage into an absolute discount, rejecting
    ''' anything above 100 and honouring the payment method's maximum percentage.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Dim X_Autoriza As Boolean, Vl_Maximo_Desconto As String

        Try

            If Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0}", lbl_Cod.Text), 0, False) > 0 Then
                If Variaveis.txt_DescCampo <> txt_PrDesconto.Text Then
                    If IsNumeric(txt_Codigo.Text) Then
                        recalcularParcelas = Not (Funcoes.ObterMetodoRecalcularParcelas(txt_FrPagto.Text) = 0)
                    End If
                End If
            End If

            If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub
            Formata_Campos()
            Zerar_Desconto_Cabecalho_Item(txt_PrDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 1)
            ' Percentages above 100 zero both discount fields and return focus. This runs after
            ' Zerar_Desconto_Cabecalho_Item has already received the rejected text.
            If CType(txt_PrDesconto.Text, Double) > 100 Then MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title) : txt_PrDesconto.Text = 0 : txt_VlDesconto.Text = 0 : txt_PrDesconto.Focus() : Formata_Campos() : Exit Sub
            X_Autoriza = False : Vl_Maximo_Desconto = ""
            ' The cap here is PR_MAXIMO_DESCONTO, a percentage. Variaveis.frm_Chamou gets a
            ' "_Desconto" suffix, unlike the value handler, which sets only the form name.
            If IsNumeric(txt_FrPagto.Text) Then Vl_Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "")
            If Not IsNumeric(Vl_Maximo_Desconto) Then Vl_Maximo_Desconto = 0
            If CType(Vl_Maximo_Desconto, Double) > 0 Then
                If CType(txt_PrDesconto.Text, Double) > CType(Vl_Maximo_Desconto, Double) Then
                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Percentual Máximo de Desconto Configurado: " & Vl_Maximo_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    X_Autoriza = True : Variaveis.frm_Chamou = Me.Name & "_Desconto"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Variaveis.X_Autorizou_Credito = False Then
                        txt_PrDesconto.Text = 0 : txt_VlDesconto.Text = 0 : txt_PrDesconto.Focus() : Formata_Campos() : Exit Sub
                    End If
                Else
                    ' Within the cap the error icon is cleared. When no cap is configured this
                    ' branch is not reached and the icon is left as it was.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The value is derived only when the cascade label is blank. Its base is always
            ' products plus services, not the configured method used by the value handler.
            ' Example: 300 plus 100 at 5% gives 20.
            If Trim(lbl_PrDesconto_Cascata.Text) = "" Then txt_VlDesconto.Text = (CType(ed_VlProdutos.Text, Double) + CType(ed_VlServicos.Text, Double)) * (CType(txt_PrDesconto.Text, Double) / 100)
            ' Storing the derived value lets a following validation of the value field exit early
            ' when its text still matches.
            If CType(txt_PrDesconto.Text, Double) > 0 Then Variaveis.txt_DescCampo = txt_VlDesconto.Text
            Formata_Campos()
            If X_Autoriza = False Then Get_Verifica_Percentual_Desconto_FrPagto(True, False, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Looks up the typed order code within the current company and loads the order when it is
    ''' found. A miss shows a message, clears the code and starts a new record through Novo(0).
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Dim TbPesquisa As New Recordset, Qr_Sql As String

        Try

            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                With TbPesquisa
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    System.Windows.Forms.Application.DoEvents()

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Dim usuarioRepositorio = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Me.Repositorio)
                    ' Integer.Parse throws on a non-numeric user code, and the Catch below reports
                    ' it.
                    Dim usuario As Usuario = usuarioRepositorio.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario))

                    Dim wherePermissoesUsuario As String = String.Empty
                    ' Non-administrators may only find orders of the current branch, because this
                    ' condition is appended to the query.
                    If Not usuario.Administrador Then
                        wherePermissoesUsuario = $"AND (CD_FILIAL = {Variaveis.Codigo_Filial})"
                    End If

                    Dim Condicao As String = $"(CD_PEDIDO = {CLng(txt_Codigo.Text)}) AND (CD_EMPRESA = {Variaveis.Codigo_Empresa}) {wherePermissoesUsuario}"

                    ' First throws when no configuration row exists, which also ends up in
                    ' Trata_Erros.
                    Dim config = _contexto.BuscarTodosRegistros(Of ConfiguracoesPadraoSistema).First
                    Dim vendedorVisualizaSomentePedidos As Boolean = config.VendedorVisualizaSomentePedidosProprios

                    ' The salesperson restriction applies only when a salesperson code is set and
                    ' the configuration limits salespeople to their own orders.
                    If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                        If vendedorVisualizaSomentePedidos Then
                            ' The fragment from Verifica_Vendedores_Entidade is appended as is,
                            ' with CD_ENTIDADE renamed to CD_CLIENTE so it filters orders by their
                            ' client.
                            Condicao = Condicao & Replace(Verifica_Vendedores_Entidade(), "CD_ENTIDADE", "CD_CLIENTE")
                        End If
                    End If
                    Qr_Sql = "SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE (" & Condicao & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Qr_Sql)
                    Qr_Sql = ""

                    ' Only the first returned row is used to set Variaveis.Codigo_Pesquisado
                    ' before Localizar reloads the form.
                    If .RecordCount > 0 Then
                        Variaveis.Codigo_Pesquisado = .Fields("CD_PEDIDO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = "" : Novo(0)
                    End If

                    .Close()
                End With
                TbPesquisa = Nothing
            End If
            ' The status also resets when the code is not numeric, but not after an exception.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Atencao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atencao.GotFocus
        ComFocus(Me, txt_Atencao, "Atenção à.", 0)
    End Sub
    Private Sub txt_Atencao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atencao.LostFocus
        SemFocus(Me, txt_Atencao, 1)
    End Sub
    ''' <summary>
    ''' Replaces the order's quotation with the most recent one for its currency and recomputes each
    ''' item's local values from its foreign-currency values. Example: a quotation of 5.2 and a
    ''' VL_UNITARIO_MOEDA of 10 give a VL_UNITARIO of 52. The guards stop the refresh when the
    ''' record is locked, the order or currency code is not numeric, or the status is final.
    ''' </summary>
    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Dim TbPesquisa As New Recordset, Qr_Sql As String, Vl_Cotacao As String

        Try
            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) = True Then Exit Sub
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Finalização."
            System.Windows.Forms.Application.DoEvents()
            ' CLng throws when txt_Status is not numeric, and Trata_Erros reports it.
            If CType(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & CLng(txt_Status.Text), "", ""), Boolean) = True Then MsgBox("Status não Permite Atualização no Valor da Cotação de Moeda!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            System.Windows.Forms.Application.DoEvents()
            With TbPesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                ' Sorting by DT_COTACAO descending makes the first row the latest quotation.
                Qr_Sql = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & CLng(txt_Moeda.Text) & ") ORDER BY DT_COTACAO DESC"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Qr_Sql)
                Qr_Sql = ""
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                    System.Windows.Forms.Application.DoEvents()
                    ' A zero or negative quotation aborts before anything is written.
                    If CType(.Fields("VL_COTACAO").Value, Double) <= 0 Then MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbCrLf & "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation, My.Application.Info.Title) : .Close() : frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                    If MsgBox("Confirma Atualizar o Valor da Cotação do Pedido?" & vbCrLf & "Data Última Cotação: " & Format(CDate(.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbCrLf & "Valor Última Cotação: " & Format(CType(.Fields("VL_COTACAO").Value, Double), "#,####0.0000"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then .Close() : frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                    ' The quotation is kept in a variable because the recordset is reopened below
                    ' for the items, so its fields will no longer refer to the quotation row.
                    Vl_Cotacao = .Fields("VL_COTACAO").Value
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Pedido."
                    System.Windows.Forms.Application.DoEvents()
                    ' The number is converted with the current culture, so any comma decimal
                    ' separator is replaced by a period for the SQL literal.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_COTACAO = " & Replace(CType(.Fields("VL_COTACAO").Value, Double), ",", ".") & " WHERE CD_PEDIDO = " & lbl_Cod.Text)
                    ' State 1 is the open state. The recordset must be closed before it can be
                    ' reopened with the item query.
                    If .State = 1 Then .Close()
                    Qr_Sql = "SELECT CD_ITEM, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Qr_Sql)
                    Qr_Sql = ""
                    If .RecordCount > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Pedido."
                        System.Windows.Forms.Application.DoEvents()
                        Do While Not .EOF
                            ' Each item is updated by its own statement, keyed by order and item
                            ' code. Vl_Cotacao converts back from text under the same culture it
                            ' was written with.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET VL_UNITARIO = " & Replace(CType(Vl_Cotacao, Double) * CType(.Fields("VL_UNITARIO_MOEDA").Value, Double), ",", ".") & ", VL_TOTAL = " & Replace(CType(Vl_Cotacao, Double) * CType(.Fields("VL_TOTAL_MOEDA").Value, Double), ",", ".") & " WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                            .MoveNext()
                        Loop

                    End If
                Else
                    ' With no quotation for the currency, nothing is updated and no reload
                    ' happens.
                    MsgBox("Nenhuma Cotação de Moeda Localizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    TbPesquisa = Nothing
                    Exit Sub
                End If
                .Close()
            End With
            TbPesquisa = Nothing
            MsgBox("VALORES DA COTAÇÃO DO PEDIDO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Reloads the order so the form shows the updated quotation and item values.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text : Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history form opens only when the search code is numeric.
        If IsNumeric(txt_Codigo.Text) Then Variaveis.frm_Nome = Me.Name : Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            ' The configured search key acts like a click on the salesperson search button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Vendedor_Indicador_Venda_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the indicating-salesperson code against TBL_ENTIDADES. An unknown code shows the
    ''' error icon and sets e.Cancel, keeping focus in the field. A known code fills the name label,
    ''' and non-numeric or empty text just clears the label.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Dim TbPesquisa As New Recordset, Qr_Sql As String

        Try
            ' Text equal to Variaveis.txt_DescCampo counts as unchanged, so no lookup is made.
            If txt_Vendedor_Indicador_Venda.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                With TbPesquisa
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor." : System.Windows.Forms.Application.DoEvents()
                    .ActiveConnection = ConexaoBd.CnBanco : .CursorLocation = 3
                    Qr_Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Vendedor_Indicador_Venda.Text)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Qr_Sql)
                    Qr_Sql = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value : Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbPesquisa = Nothing
            Else
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
