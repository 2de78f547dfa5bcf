' Handles part of a simplified pre-sale form: it resolves the salesperson's warehouse and fills a
' customer's default wallet, payment method and salesperson. It also duplicates a pre-sale with
' its items, tests the invoice total, releases the form's recordsets on close and dispatches
' function keys. Data comes from ADODB recordsets on the shared connection ConexaoBd.CnBanco and
' lands in text boxes and in class fields such as Cd_Almoxarifado, Cd_Transportador_Redespacho,
' X_Preco_Venda_Custo_Medio and X_Usa_Desconto_Valor. Copiar_Registro writes between
' Transacao_Iniciar and Transacao_Finalizar and calls Transacao_Cancelar on any exception. Each
' method reports errors through Trata_Erros instead of rethrowing them.
Imports System.Data
Imports ADODB
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.PDV
Imports Mivorio.Empresarial.Repositorio.PDV
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Entities.Fiscal
Imports Mivorio.Empresarial.Repositorio.Fiscal
Imports Mivorio.Empresarial.Entities.Movimentacoes
Imports Mivorio.Empresarial.Repositorio.Movimentacoes
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Entities.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Utilitarios
Imports Mivorio.Empresarial.Entities.Java
Imports Mivorio.Empresarial.Repositorio.Java
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits Form

    ''' <summary>
    ''' Validates txt_Vendedor and loads the salesperson's warehouse code into Cd_Almoxarifado.
    ''' Empty and non-numeric codes get the same treatment: a required-field error on the box and a
    ''' cleared name label.
    ''' </summary>
    Private Sub Get_Dados_Vendedor()
        Try
            If txt_Vendedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
            Else
                ' Cleared before the lookup so that a code with no matching row leaves
                ' Cd_Almoxarifado empty instead of keeping the previous salesperson's warehouse.
                Cd_Almoxarifado = ""
                If IsNumeric(txt_Vendedor.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                    Application.DoEvents()

                    Dim TbVendedor As Recordset = New Recordset
                    With TbVendedor
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim strSQL As String
                    ' Matches only entities flagged X_VENDEDOR = 1 whose DS_FILIAIS_ACESSO is null
                    ' or lists Codigo_Filial as a semicolon-separated entry. For branch 3 the four
                    ' patterns accept "3", "1;3;5", "3;7" and "1;3", but "13;7" matches none of
                    ' them.
                    strSQL = "SELECT CD_ALMOXARIFADO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVendedor, strSQL)
                    strSQL = String.Empty
                    If TbVendedor.RecordCount > 0 Then
                        ' A null or non-numeric warehouse leaves Cd_Almoxarifado as the empty
                        ' string set above.
                        If IsNumeric(TbVendedor!CD_ALMOXARIFADO.Value) Then
                            Cd_Almoxarifado = TbVendedor!CD_ALMOXARIFADO.Value
                        End If
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    TbVendedor.Close()
                    TbVendedor = Nothing
                Else
                    lbl_Vendedor.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Erro As Exception
            Procedures.Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills defaults for the customer in txt_Cliente in two passes. The first pass reads
    ''' SEL_CLIENTES and the second overwrites values from
    ''' Funcoes.Get_Configuracoes_Padrao_Entidade. The labels then go through the authorization
    ''' helpers and the discount flag is set from the final payment method.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim TbDadosClientes As New Recordset
            With TbDadosClientes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim strQuery As String
            ' A non-numeric txt_Cliente makes CLng throw, so the method goes straight to the Catch
            ' and nothing is filled. The invariant culture keeps the number as plain digits in the
            ' SQL text.
            strQuery = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_VENDEDOR, X_PRECO_VENDA_CUSTO_MEDIO, DS_OBS FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & CLng(txt_Cliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDadosClientes, strQuery)
            strQuery = String.Empty
            If TbDadosClientes.RecordCount > 0 Then
                If Not IsDBNull(TbDadosClientes!X_PRECO_VENDA_CUSTO_MEDIO.Value) Then
                    X_Preco_Venda_Custo_Medio = TbDadosClientes!X_PRECO_VENDA_CUSTO_MEDIO.Value
                End If
                ' A wallet is copied only when it is numeric and Funcoes.ValidarCarteira returns a
                ' positive value. In every other case both fields are cleared so the previous
                ' customer's wallet does not remain.
                If IsNumeric(TbDadosClientes!CD_CARTEIRA.Value) Then
                    If Funcoes.ValidarCarteira(TbDadosClientes!CD_CARTEIRA.Value) > 0 Then
                        txt_Carteira.Text = TbDadosClientes!CD_CARTEIRA.Value
                        lbl_Carteira.Text = TbDadosClientes!DS_CARTEIRA.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                Else
                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""
                End If

                ' Same rule as the wallet: a numeric code must pass
                ' Funcoes.ValidarFormaDePagamento, otherwise both payment fields are cleared.
                If IsNumeric(TbDadosClientes!CD_FORMA_PAGAMENTO.Value) Then
                    If Funcoes.ValidarFormaDePagamento(TbDadosClientes!CD_FORMA_PAGAMENTO.Value) > 0 Then
                        txt_FrPagto.Text = TbDadosClientes!CD_FORMA_PAGAMENTO.Value
                        lbl_FrPagto.Text = TbDadosClientes!DS_FORMA_PAGAMENTO.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                Else
                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""
                End If

                ' Stored in a class field rather than a control; a null or non-numeric value
                ' becomes the empty string.
                If IsNumeric(TbDadosClientes!CD_TRANSPORTADOR_REDESPACHO.Value) Then
                    Cd_Transportador_Redespacho = TbDadosClientes!CD_TRANSPORTADOR_REDESPACHO.Value
                Else
                    Cd_Transportador_Redespacho = String.Empty
                End If

                ' SEL_CLIENTES supplies only the code, so the name is read from TBL_ENTIDADES.
                ' Unlike Get_Dados_Vendedor, this lookup applies no X_VENDEDOR or branch filter.
                If IsNumeric(TbDadosClientes!CD_VENDEDOR.Value) Then
                    txt_Vendedor.Text = TbDadosClientes!CD_VENDEDOR.Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    Dim TbVendedor As Recordset = New Recordset
                    With TbVendedor
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    strQuery = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVendedor, strQuery)
                    strQuery = String.Empty
                    If TbVendedor.RecordCount > 0 Then
                        lbl_Vendedor.Text = TbVendedor!DS_ENTIDADE.Value
                    End If
                    TbVendedor.Close()
                    TbVendedor = Nothing
                Else
                    txt_Vendedor.Text = ""
                End If

                ' Any non-null customer note is shown as an information message while the defaults
                ' are being loaded.
                If Not IsDBNull(TbDadosClientes!DS_OBS.Value) Then
                    MsgBox(TbDadosClientes!DS_OBS.Value, MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End If
            ' When the customer has no row, no field from this first pass is changed, but the
            ' recordset is still closed.
            TbDadosClientes.Close()
            TbDadosClientes = Nothing

            Dim dsDadosPadrao As New DataSet
            ' Second source of defaults: each of its codes replaces the first-pass value only when
            ' numeric. A configured CD_CARTEIRA of 12 replaces the customer's wallet, while an
            ' empty one keeps it. The description comes from the same row, and unlike the first
            ' pass these values are not revalidated.
            dsDadosPadrao = Funcoes.Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If dsDadosPadrao.Tables.Count > 0 AndAlso dsDadosPadrao.Tables(0).Rows.Count > 0 Then
                If IsNumeric(dsDadosPadrao.Tables(0).Rows(0)("CD_CARTEIRA").ToString) Then
                    txt_Carteira.Text = dsDadosPadrao.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                    lbl_Carteira.Text = dsDadosPadrao.Tables(0).Rows(0)("DS_CARTEIRA").ToString
                End If
                If IsNumeric(dsDadosPadrao.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString) Then
                    txt_FrPagto.Text = dsDadosPadrao.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                    lbl_FrPagto.Text = dsDadosPadrao.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO").ToString
                End If
                If IsNumeric(dsDadosPadrao.Tables(0).Rows(0)("CD_VENDEDOR").ToString) Then
                    txt_Vendedor.Text = dsDadosPadrao.Tables(0).Rows(0)("CD_VENDEDOR").ToString
                    lbl_Vendedor.Text = dsDadosPadrao.Tables(0).Rows(0)("DS_VENDEDOR").ToString
                End If
            End If
            dsDadosPadrao = Nothing

            ' The text boxes and current label texts are passed in, and each label is replaced
            ' with the string the helper returns for that customer.
            lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            ' X_Usa_Desconto_Valor is True when TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS has at
            ' least one row for the payment method. The flag is set before
            ' Usar_Desconto_Vinculado_Forma_Pagamento runs in both branches, so that call sees the
            ' new value. With a non-numeric payment method both steps are skipped and the flag
            ' keeps its previous value.
            If IsNumeric(txt_FrPagto.Text) Then
                If Funcoes.Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
                    X_Usa_Desconto_Valor = True
                    Usar_Desconto_Vinculado_Forma_Pagamento()
                Else
                    X_Usa_Desconto_Valor = False
                    Usar_Desconto_Vinculado_Forma_Pagamento()
                End If
            End If
        Catch Erro As Exception
            Procedures.Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the pre-sale shown in lbl_Cod, header and items, into a new pre-sale. It then
    ''' recomputes the copy's totals and opens the copy through Localizar. A nonzero result from
    ''' Transacao_Iniciar is required before any write.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' The copy stops when Funcoes.Get_Entidade_Inativa returns False for the customer.
            If Not Funcoes.Get_Entidade_Inativa(txt_Cliente.Text, Me.Name) Then Exit Sub

            ' 7 is the No result of MsgBox.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = 7 Then Exit Sub

            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()

            Dim SQLgrava As String
            ' The header copy forces CD_STATUS to 1 and records the current user as creator and
            ' updater. DT_CADASTRO and DT_ATUALIZACAO are set to GETDATE(), while DT_EMISSAO,
            ' observations, discount, company and branch come from the source.
            SQLgrava = "INSERT INTO DBO.TBL_PDV_PRE_VENDA (CD_VENDEDOR,     CD_USUARIO,             CD_USUARIOAT,       CD_IMPRESSORA, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, DT_EMISSAO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBSERVACOES, VL_DESCONTO, CD_EMPRESA, CD_FILIAL)" &
                    "SELECT                             CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_IMPRESSORA, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, 1,         DT_EMISSAO, GETDATE(),   GETDATE(),      DS_OBSERVACOES, VL_DESCONTO, CD_EMPRESA, CD_FILIAL FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ")"
            ConexaoBd.CnBanco.Execute(SQLgrava)
            ' Read right after the header insert so that it returns that row's identity. The value
            ' becomes the new items' CD_PRE_VENDA and is also the record Localizar opens at the
            ' end.
            Codigo_Pesquisado = Funcoes.Busca_Identity("TBL_PDV_PRE_VENDA")

            Dim TbItens As Recordset = New Recordset
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With TbItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Reads the source items; each one is copied by its own INSERT...SELECT filtered
                ' on CD_ITEM. The copy keeps CD_ITEM, quantities, prices, discounts and the
                ' original item dates, and replaces only the pre-sale code and users.
                Dim strSQL As String = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, strSQL)
                strSQL = String.Empty
                ' A pre-sale without items produces a header-only copy; totals are still
                ' recomputed below.
                If .RecordCount > 0 Then
                    While Not .EOF
                        Dim SQLgrava_Itens As String = "INSERT INTO DBO.TBL_PDV_PRE_VENDA_ITENS (CD_PRE_VENDA,          CD_ITEM, CD_PRODUTO, CD_TABELA_PRECO,     CD_USUARIO,             CD_USUARIOAT,       DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_MOTIVO_VL_UNITARIO)" &
                        "SELECT                               " & Codigo_Pesquisado & ", CD_ITEM, CD_PRODUTO, CD_TABELA_PRECO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_MOTIVO_VL_UNITARIO FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")"
                        ConexaoBd.CnBanco.Execute(SQLgrava_Itens)
                        .MoveNext()
                    End While
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            ' Runs after every item row exists so the stored procedure totals the copied items of
            ' the new pre-sale.
            Dim SQLTotal As String = "SP_TOTAL_PRE_VENDA " & Codigo_Pesquisado
            ConexaoBd.CnBanco.Execute(SQLTotal)

            TbItens.Close()
            TbItens = Nothing

            ' If the commit fails, no success message is shown and the copy is not loaded.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception
            ' The rollback has its own Try so a failure while cancelling does not replace the
            ' original error reported next.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Procedures.Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when ed_VlTotalNF is non-numeric or not above zero: empty text or 0 give True,
    ''' and 15 gives False. If the comparison throws, the error is reported and the function falls
    ''' through to the default False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If Not IsNumeric(ed_VlTotalNF.Text) OrElse ed_VlTotalNF.Text <= 0 Then Return True

            Return False
        Catch Erro As Exception
            Procedures.Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Set_Registro_Bloqueado receives the header recordset while it is still open, so it runs
    ''' before any recordset is closed. Each shared recordset is closed only when its state is open
    ''' and then released, and Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Pre_Venda_Simplificado_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Set_Registro_Bloqueado(True, 0, TbCabecalho, Me)

            If TbCabecalho.State = ObjectStateEnum.adStateOpen Then TbCabecalho.Close()
            TbCabecalho = Nothing

            If TbItens.State = ObjectStateEnum.adStateOpen Then TbItens.Close()
            TbItens = Nothing

            If TbCabecalho_Total.State = ObjectStateEnum.adStateOpen Then TbCabecalho_Total.Close()
            TbCabecalho_Total = Nothing
            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Erro As Exception
            Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch fires only when Shift is not pressed and compares the key against the
    ''' configurable Cd_* key codes. ValidaCupom holds any fiscal coupon number found for the
    ''' current pre-sale.
    ''' </summary>
    Private Sub frm_Pre_Venda_Simplificado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim ValidaCupom As String = ""
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then 'Novo
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Salvar
                e.Handled = False
                If IsNumeric(lbl_ID.Text) Then
                    ' A numeric NR_CUPOM_FISCAL in TBL_PDV for this pre-sale blocks saving. The
                    ' record is reloaded through Localizar and Gravar is not called. When lbl_ID
                    ' is not numeric the check is skipped.
                    ValidaCupom = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_PRE_VENDA = " & lbl_ID.Text, "", "")
                    If IsNumeric(ValidaCupom) Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Pré-Venda Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & ValidaCupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_ID.Text) Then
                            Codigo_Pesquisado = lbl_ID.Text
                            Localizar()
                        End If
                        Exit Sub
                    End If
                End If
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then 'Localizar
                e.Handled = False
                ' Before searching, the user is offered a save only when all of these hold: the
                ' permission row allows X_ALTERAR, btn_Editar is disabled and Verifica_Localizar
                ' returns True. 6 is the Yes result; answering No clears every error icon.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PDV_PRE_VENDA", "CD_PRE_VENDA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = 6 Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' The search is abandoned when Verifica_ErrorProvider returns True, for example
                ' when a Gravar above leaves errors on controls. Otherwise the search form opens
                ' and the grid position is reset before Localizar loads the selection.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqPreVenda, "frm_Pre_Venda_Simplificado", False, False)
                iTopRow = 0
                Linha_Atual = 0
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Alterar
                e.Handled = False
                If IsNumeric(lbl_ID.Text) Then
                    ' Same coupon rule as saving: a pre-sale already tied to a fiscal coupon is
                    ' reloaded and Alterar is not called.
                    ValidaCupom = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_PRE_VENDA = " & lbl_ID.Text, "", "")
                    If IsNumeric(ValidaCupom) Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Pré-Venda Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & ValidaCupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_ID.Text) Then
                            Codigo_Pesquisado = lbl_ID.Text
                            Localizar()
                        End If
                        Exit Sub
                    End If
                End If
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir
                ' Deletion is refused when X_PDV is set, the status bar's UF is "SC" and
                ' PdvRepositorio finds a printer for the current company and branch. In that case
                ' e.Handled is left untouched and Excluir never runs.
                If X_PDV And frm_Principal.st_UF.Text = "SC" Then
                    Dim impressora = New PdvRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterImpressora(Codigo_Empresa, Codigo_Filial)
                    If impressora IsNot Nothing Then
                        MsgBox("EXCLUSÃO DE DADOS BLOQUEADA DE ACORDO COM A LEGISLAÇÃO DO PAF-ECF!" & vbNewLine & "[Requisito VI do Roteiro PAF-ECF]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to txt_Codigo before Cancelar runs, and only if the box is enabled.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table name and the SEL_PDV_PRE_VENDA view name to
                ' Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_PDV_PRE_VENDA", "SEL_PDV_PRE_VENDA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then 'Sair
                e.Handled = False
                Me.Close()
            End If
        Catch Erro As Exception
            Procedures.Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
