' Fills the import screen with the header of a purchase quotation or purchase order and copies its
' item rows into the temporary import table, tagged with the current user. Get_Cotacao and
' Get_Ordem_Compra both read the code from Codigo_Pesquisado, do nothing when it is zero, and set
' it back to zero right after opening the header query, so each search is consumed once. Each one
' runs the freight validation handler on the loaded header. Each then inserts the items with one
' INSERT...SELECT, renumbers them with Ajusta_NrItens and redraws the grid with Carrega_Grid.
' Verifica_Mesmo_Vendedor_Indicador reads those temporary rows back and keeps the referrer box
' filled only while every row agrees with it.
Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list is only read here. Every code in it is matched against the rows the current user
    ''' holds in the temporary import table.
    ''' </summary>
    Private Sub Verifica_Mesmo_Vendedor_Indicador(ByRef Cd_Lancamentos As List(Of String))
        Try
            Dim Rst_Itens As New ADODB.Recordset
            Dim X_SQL As String
            X_SQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") "
            Dim X_Cd_Vendedor_Indicador As String = String.Empty
            Dim X_Lista_Lancamentos As String = String.Empty
            Dim X_Primeira_Linha As Boolean = True
            ' The first pass finds the filter empty, so it opens the group with AND (. Later
            ' passes add OR first. For codes 10 and 12 the filter becomes " AND (  CD_LANCAMENTO =
            ' 10 OR  CD_LANCAMENTO = 12 ) ".
            For Each X_Cd_Lancamento As String In Cd_Lancamentos
                If Trim(X_Lista_Lancamentos) <> "" Then X_Lista_Lancamentos += " OR " Else X_Lista_Lancamentos += " AND ( "
                X_Lista_Lancamentos += " CD_LANCAMENTO = " & X_Cd_Lancamento
            Next
            X_Lista_Lancamentos += " ) "
            X_SQL += X_Lista_Lancamentos
            With Rst_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The recordset is opened through the shared helper, which is given this method's
                ' name and the form name.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing, Rst_Itens, X_SQL)
                If .RecordCount > 0 Then
                    While .EOF = False
                        ' A null referrer becomes an empty string so it can be compared as text
                        ' with the box contents.
                        If IsDBNull(.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                            X_Cd_Vendedor_Indicador = ""
                        Else
                            X_Cd_Vendedor_Indicador = .Fields("CD_VENDEDOR_INDICADOR").Value
                        End If
                        ' If the box is empty, the first row's code is copied into it. A blank
                        ' referrer on the first row is then compared against the later rows, so a
                        ' later non-blank one counts as a mismatch.
                        If X_Primeira_Linha AndAlso Trim(Me.txt_Vendedor_Indicador_Venda.Text) = "" Then
                            Me.txt_Vendedor_Indicador_Venda.Text = X_Cd_Vendedor_Indicador
                            If Trim(X_Cd_Vendedor_Indicador) <> "" Then
                                ' The description is looked up only for a non-blank code, because
                                ' a blank one would leave the CD_ENTIDADE condition with no value.
                                Me.lbl_Vendedor_Indicador_Venda.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & X_Cd_Vendedor_Indicador, "", "")
                            End If
                        Else
                            ' The box text is trimmed but the row value is not. If the box already
                            ' held a value before the call, the first row lands here and is
                            ' checked against that value. For example, with the box holding 7 and
                            ' rows 7, 7, 9, the third row clears the box and ends the loop, while
                            ' the label keeps its text.
                            If Trim(Me.txt_Vendedor_Indicador_Venda.Text) <> X_Cd_Vendedor_Indicador Then
                                Me.txt_Vendedor_Indicador_Venda.Text = String.Empty
                                Exit While
                            End If
                        End If
                        ' The flag is cleared after every row, so only the first row can seed the
                        ' box.
                        X_Primeira_Linha = False
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst_Itens = Nothing
        Catch ex As Exception
            ' Any failure is passed to Trata_Erros with the method name added, and the caller
            ' receives no exception.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub Get_Cotacao()
        Try
            ' Zero means no quotation was picked, so the screen is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Buscando Cotação."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim RsBusca As New ADODB.RecordsetClass
            Dim XSQL As String = ""
            Dim x_Cabecalho As Boolean = False

            With RsBusca
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                XSQL = "SELECT * FROM DBO.SEL_COMPRAS_COTACAO WHERE (CD_COTACAO = " & Codigo_Pesquisado & ")"
                .Open(XSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The code is cleared as soon as the header is opened, so a repeated call cannot
                ' reload the same quotation, even if the authorization check below exits early.
                Codigo_Pesquisado = 0
                XSQL = String.Empty

                ' The flag is kept because the recordset is closed before the item step runs.
                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then
                    ' Authorization is asked for unless
                    ' X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao is set, and only when no
                    ' authorizing user is recorded or the status is 5. Or is not short-circuiting,
                    ' so both tests run.
                    If X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao = False AndAlso (IsDBNull(.Fields("CD_USUARIO_AUTORIZOU").Value) Or .Fields("CD_STATUS").Value = 5) Then
                        ' frm_Chamou is set before the authorization form opens. After it closes,
                        ' X_Autorizou_Credito holds the answer.
                        frm_Chamou = Me.Name & "_Cotacao"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            MsgBox("É necessário autorizar a Cotação para Gerar/Importar a Ordem de Compra.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            ' Refusal closes the header and exits before any label is filled or
                            ' any item is inserted, and the status text is left at its waiting
                            ' message.
                            Exit Sub
                        End If
                    End If

                    ' These header fields are assigned without a null check, unlike the optional
                    ' ones below.
                    Me.lbl_Cliente.Text = .Fields("DS_FORNECEDOR").Value
                    Me.lbl_Cidade.Text = .Fields("DS_CIDADE_FORNECEDOR").Value & "/" & .Fields("DS_UF_FORNECEDOR").Value
                    Me.lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_FORNECEDOR").Value
                    Me.lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_FORNECEDOR").Value), "", .Fields("NR_TELEFONE_FORNECEDOR").Value)
                    Me.lbl_Codigo.Text = .Fields("CD_COTACAO").Value
                    Me.lbl_DtEmissao.Text = .Fields("DT_CADASTRO").Value
                    If Not IsDBNull(.Fields("CD_CARTEIRA").Value) Then Me.txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then Me.lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value) Then Me.txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then Me.lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    If Not IsDBNull(.Fields("CD_FRETE").Value) Then Me.txt_Frete.Text = .Fields("CD_FRETE").Value
                    If Not IsDBNull(.Fields("DS_FRETE").Value) Then Me.lbl_Frete.Text = .Fields("DS_FRETE").Value
                    ' A currency code that is null or not numeric leaves the box as it was.
                    If IsNumeric(.Fields("CD_MOEDA").Value) Then Me.txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then Me.lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    ' Clearing txt_DescCampo and calling the Validating handler directly with new
                    ' event args makes the freight entry resolve as if the user had left the
                    ' field. The Cancel result is not read.
                    Call txt_Frete_Validating(Me, New System.ComponentModel.CancelEventArgs)
                End If

                .Close()
            End With
            RsBusca = Nothing

            ' Items are imported only when the query found the quotation and the code label is
            ' numeric.
            If x_Cabecalho AndAlso IsNumeric(Me.lbl_Codigo.Text) Then
                st_Pesquisa.Text = "Aguarde... Buscando Itens da Cotação."
                Application.DoEvents()

                ' Items are inserted only when the quotation has at least one row in
                ' TBL_COMPRAS_COTACAO_ITENS.
                If Busca_Count("TBL_COMPRAS_COTACAO_ITENS", "CD_COTACAO = " & Me.lbl_Codigo.Text) > 0 Then

                    ' The quotation code goes into both CD_LANCAMENTO and CD_IMPORTACAO.
                    ' NR_QUANTIDADE_FATURADA and NR_QUANTIDADE_CONVERTIDA both receive the
                    ' converted quantity. The quantity still to invoice is the remainder: 10
                    ' quoted with 4 converted gives 6.
                    XSQL = "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                    "(CD_LANCAMENTO,          CD_ITEM, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, NR_QUANTIDADE_FATURADA,   NR_QUANTIDADE_CONVERTIDA, NR_QUANTIDADE_FATURAR,                      AL_ICMS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, PR_REDUCAO, VL_UNITARIO, PR_PIS, PR_COFINS, VL_FRETE, VL_CUSTO, VL_OUTRAS, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_MATERIAL, DS_UNIDADE, DS_OBS, CD_IMPORTACAO, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL, Vl_ICMS, Vl_IPI,VL_BASE_ICMS,VL_BASE_IPI)" &
                    "SELECT                                " & Me.lbl_Codigo.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, NR_QUANTIDADE_CONVERTIDA, NR_QUANTIDADE_CONVERTIDA, (NR_QUANTIDADE - NR_QUANTIDADE_CONVERTIDA), AL_ICMS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, AL_IPI, PR_REDUCAO, VL_UNITARIO, PR_PIS, PR_COFINS, VL_FRETE, VL_CUSTO, VL_OUTRAS, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_MATERIAL, DS_UNIDADE, DS_OBS, CD_COTACAO,    CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL, Vl_ICMS, Vl_IPI,VL_BASE_ICMS,VL_BASE_IPI FROM DBO.TBL_COMPRAS_COTACAO_ITENS WHERE CD_COTACAO = " & Me.lbl_Codigo.Text
                    CnBanco.Execute(XSQL)
                    ' Renumbering runs before the grid loads, so the grid shows the adjusted item
                    ' numbers.
                    Call Ajusta_NrItens()
                    Call Carrega_Grid()
                End If

                ' Partial import is switched on only when the caller is frm_NotaFiscal_Entrada and
                ' the type is ORDEM DE COMPRA; that case then selects the first option and resets
                ' X_Atualiza_Quantidades_Parciais. For frm_Compras_Ordem_Compra the controls stay
                ' as they were. This block runs even when no items were inserted.
                Select Case frm_Importar
                    Case "frm_NotaFiscal_Entrada"
                        Select Case cmb_Tipo.Text
                            Case "ORDEM DE COMPRA"
                                cmb_Importar_Parcial.Enabled = True
                                lab_Importar_Parcial.Enabled = True
                                cmb_Importar_Parcial.SelectedIndex = 0
                                X_Atualiza_Quantidades_Parciais = False
                            Case Else
                                cmb_Importar_Parcial.Enabled = False
                                lab_Importar_Parcial.Enabled = False
                        End Select
                    Case "frm_Compras_Ordem_Compra"
                    Case Else
                        cmb_Importar_Parcial.Enabled = False
                        lab_Importar_Parcial.Enabled = False
                End Select
            End If
            Codigo_Pesquisado = 0
            ' The ready text is reached only on the normal path, since both the refusal exit and
            ' the error path skip it.
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub Get_Ordem_Compra()
        Try
            ' Zero means no order was picked, so nothing is loaded.
            If Codigo_Pesquisado = 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Buscando Ordem de Compra."
            Application.DoEvents()

            Dim RsBusca As New ADODB.Recordset
            Dim XSQL As String = ""
            Dim x_Cabecalho As Boolean = False

            With RsBusca
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                XSQL = "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE (CD_ORDEM_COMPRA = " & Codigo_Pesquisado & ")"
                .Open(XSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' The code is cleared right after opening, and cleared again after the item step.
                Codigo_Pesquisado = 0
                XSQL = String.Empty

                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then
                    If cmb_Tipo.Text = "ORDEM DE COMPRA" Then
                        ' The payment form is kept in codigoFormaPagamentoOrdemCompra only for the
                        ' ORDEM DE COMPRA type, and only when a header row exists.
                        codigoFormaPagamentoOrdemCompra = .Fields("CD_FORMA_PAGAMENTO").Value
                    End If

                    ' These fields, including carteira, payment form and freight, are assigned
                    ' without null checks. Transporter and currency below are guarded.
                    lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                    lbl_Cidade.Text = .Fields("DS_CIDADE_FORNECEDOR").Value & "/" & .Fields("DS_UF_FORNECEDOR").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_FORNECEDOR").Value
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_FORNECEDOR").Value), "", .Fields("NR_TELEFONE_FORNECEDOR").Value)
                    lbl_Codigo.Text = .Fields("CD_ORDEM_COMPRA").Value
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                    If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    lbl_DtEmissao.Text = .Fields("DT_CADASTRO").Value
                    ' The expected delivery label changes only for a date value; otherwise it
                    ' keeps its previous text.
                    If IsDate(.Fields("DT_ENTREGA_PREVISTA").Value) Then
                        lbl_Dt_Prevista.Text = .Fields("DT_ENTREGA_PREVISTA").Value
                    End If
                    txt_Frete.Text = .Fields("CD_FRETE").Value

                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    Call txt_Frete_Validating(Me, New System.ComponentModel.CancelEventArgs)
                    If cmb_Tipo.Text = "ORDEM DE COMPRA" Then
                        ' Codigo_Campo receives the payment form after the freight handler has
                        ' run, again only for the ORDEM DE COMPRA type.
                        Codigo_Campo = .Fields("CD_FORMA_PAGAMENTO").Value
                    End If
                End If

                .Close()
            End With
            RsBusca = Nothing

            If x_Cabecalho AndAlso IsNumeric(Me.lbl_Codigo.Text) Then
                st_Pesquisa.Text = "Aguarde... Buscando Itens da Ordem de Compra."
                Application.DoEvents()

                If Busca_Count("TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA = " & Me.lbl_Codigo.Text) > 0 Then

                    ' The rows come from the item view. CD_ITEM fills both CD_ITEM and
                    ' CD_ITEM_CADASTRO, VL_DESCONTO_ITEM becomes VL_DESCONTO, and CD_ID becomes
                    ' CD_ID_ORDEM. The balance is ordered minus invoiced: 10 ordered with 3
                    ' invoiced gives 7.
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                    "(CD_LANCAMENTO,          CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,     CD_USUARIO,         CD_CME, DS_CME, CD_CENTRO_CUSTO, NR_QUANTIDADE, NR_QUANTIDADE_SALDO                   , NR_QUANTIDADE_FATURADA, VL_UNITARIO, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_MATERIAL, DS_UNIDADE, DS_OBS, AL_ICMS, PR_PIS, PR_COFINS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, PR_REDUCAO, AL_IPI, AL_FUNRURAL, CD_IMPORTACAO,   CD_UNIDADE_CONVERSAO, NR_FATOR_CONVERSAO, PR_DESCONTO, VL_DESCONTO,      CD_ID_ORDEM)" &
                    "SELECT                                " & Me.lbl_Codigo.Text & ", CD_ITEM, CD_ITEM,          CD_MATERIAL, " & Codigo_Usuario & ", CD_CME, DS_CME, CD_CENTRO_CUSTO, NR_QUANTIDADE, NR_QUANTIDADE - NR_QUANTIDADE_FATURADA, NR_QUANTIDADE_FATURADA, VL_UNITARIO, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_MATERIAL, DS_UNIDADE, DS_OBS, AL_ICMS, PR_PIS, PR_COFINS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, PR_REDUCAO, AL_IPI, AL_FUNRURAL, CD_ORDEM_COMPRA, CD_UNIDADE_CONVERSAO, NR_FATOR_CONVERSAO, PR_DESCONTO, VL_DESCONTO_ITEM, CD_ID FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS WHERE CD_ORDEM_COMPRA = " & Me.lbl_Codigo.Text)
                    Call Ajusta_NrItens()
                    Call Carrega_Grid()
                End If
            End If
            Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Aguarde... Verificando se Existe Pré-Cálculo."
            Application.DoEvents()
            ' This check runs whether or not the header was found, and it uses the code currently
            ' shown in lbl_Codigo. The pre-calculation load happens only when at least one
            ' matching row exists.
            If Busca_Count("TBL_PRE_CALCULO_IMPORTACAO", "CD_ORDEM_COMPRA = " & Me.lbl_Codigo.Text) > 0 Then
                Call Get_Ordem_Compra_Pre_Calculo()
            End If
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
