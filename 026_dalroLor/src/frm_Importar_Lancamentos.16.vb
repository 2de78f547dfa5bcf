' Pulls a requisition, a pre-sale or a service order into the import screen. Each Get_ method
' reads the header row whose code is in Variaveis.Codigo_Pesquisado and fills the form's labels
' and text boxes from it. It then copies that record's product and service lines into
' DBO.TMP_IMPORTAR_LANCAMENTOS, tagged with the current user. Callers set
' Variaveis.Codigo_Pesquisado first; each method returns at once when it is 0 and sets it back to
' 0 once the header is read. lbl_Codigo, filled from the header, drives every later query, and
' Ajusta_NrItens and Carrega_Grid run after each inserted batch.
Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports one requisition. The header and the line queries are separate, so a requisition with
    ''' no item or service rows still fills the header labels and imports nothing.
    ''' </summary>
    Public Sub Get_Requisicoes()
        Try
            ' 0 means no code was picked, and nothing on the form changes then.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Buscando Requisição."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            Dim RS As New ADODB.Recordset
            Dim SQL As String = ""
            Dim x_Cabecalho As Boolean = False

            With RS
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real number of rows, which the
                ' > 0 checks below depend on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                SQL = "SELECT * " & _
                       " FROM DBO.SEL_REQUISICAO " & _
                      "WHERE (CD_REQUISICAO = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Cleared right after the query opens, so a later call does not import the same
                ' requisition again. If Open throws, the code stays set and the catch block runs.
                Variaveis.Codigo_Pesquisado = 0
                SQL = String.Empty
                ' If no row matches, the header labels keep their previous text and the import
                ' below is skipped.
                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then
                    lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                    lbl_Cidade.Text = .Fields("DS_CIDADE_ENTIDADE").Value & "/" & .Fields("DS_UF_ENTIDADE").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_ENTIDADE").Value
                    ' Only the phone is null-checked here; the other fields are assigned as they
                    ' come.
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_ENTIDADE").Value), "", .Fields("NR_TELEFONE_ENTIDADE").Value)

                    lbl_Codigo.Text = .Fields("CD_REQUISICAO").Value
                    lbl_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                    lbl_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                End If
                .Close()
            End With
            ' Lines are imported only when the requisition was found and lbl_Codigo holds a
            ' number. That text is also joined straight into the SQL below.
            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then


                st_Pesquisa.Text = "Aguarde... Buscando Itens da Requisição."
                Application.DoEvents()

                ' Busca_Count gates each insert, so nothing is inserted and the grid is not
                ' reloaded when the requisition has no item rows.
                If Busca_Count("TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        ' The three ? markers bind by position to the three values after the SQL.
                        ' The first lbl_Codigo.Text fills CD_LANCAMENTO, lbl_Vendedor.Text fills
                        ' CD_VENDEDOR and the last lbl_Codigo.Text fills the WHERE filter.
                        ' CD_REQUISICAO is copied into CD_IMPORTACAO, and CD_ITEM into both
                        ' CD_ITEM and CD_ITEM_CADASTRO.
                        Executa_Parametrizado("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                 "(CD_LANCAMENTO,        " &
                                 " CD_IMPORTACAO, " &
                                 " CD_ITEM, CD_ITEM_CADASTRO, CD_LOTE, CD_ALMOXARIFADO, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, PR_DESCONTO, VL_DESCONTO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_VENDEDOR)" &
                                 "SELECT                                ?, " &
                                 " CD_REQUISICAO, CD_ITEM, CD_ITEM,          CD_LOTE, CD_ALMOXARIFADO, CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, PR_DESCONTO, VL_DESCONTO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, ? " &
                                 "FROM DBO.TBL_REQUISICAO_ITENS " &
                                 "WHERE CD_REQUISICAO = ?", lbl_Codigo.Text, lbl_Vendedor.Text, lbl_Codigo.Text)

                        ' Runs after every inserted batch, so when both items and services exist
                        ' the numbering and the grid reload happen twice.
                        Ajusta_NrItens()
                        Carrega_Grid()

                    End With
                End If


                st_Pesquisa.Text = "Aguarde... Buscando Serviços da Requisição."
                Application.DoEvents()
                ' Service rows carry the literal 1 in X_SERVICO and put CD_SERVICO and DS_SERVICO
                ' in the material columns; item rows leave X_SERVICO unset.
                If Busca_Count("TBL_REQUISICAO_SERVICOS", "CD_REQUISICAO = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "(CD_LANCAMENTO,        " &
                                   " CD_IMPORTACAO, " &
                                   " CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, X_SERVICO)" &
                                 "SELECT                                " & lbl_Codigo.Text & ", " &
                                   " CD_REQUISICAO, CD_ITEM, CD_ITEM,          CD_SERVICO, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_SERVICO,  DS_UNIDADE, 1 " &
                                 "        FROM DBO.TBL_REQUISICAO_SERVICOS " &
                                 "WHERE CD_REQUISICAO = " & lbl_Codigo.Text)

                        Ajusta_NrItens()
                        Carrega_Grid()

                    End With
                End If
            End If

            ' Resets the code again on every path that reaches here. The status returns to Pronto
            ' only when no exception was raised.
            Variaveis.Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."
        Catch Ex As Exception
            ' The method name is appended to the message, e.g. "Get_Requisicoes", so the error
            ' shows which import failed. The status text keeps its last Aguarde message.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Imports one pre-sale. Unlike requisitions, products and services come from the same view
    ''' SEL_PDV_PRE_VENDA_ITENS and are told apart by X_SERVICO being 0 or 1.
    ''' </summary>
    Public Sub Get_Pre_Venda()
        Try
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Buscando Pré-Venda."
            Application.DoEvents()

            Dim RS As New ADODB.Recordset
            Dim SQL As String = ""
            Dim x_Cabecalho As Boolean = False

            With RS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                SQL = "SELECT * FROM DBO.SEL_PDV_PRE_VENDA " &
                      "WHERE (CD_PRE_VENDA = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                Variaveis.Codigo_Pesquisado = 0
                SQL = String.Empty
                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then
                    lbl_Cliente.Text = .Fields("DS_CLIENTE").Value
                    lbl_Cidade.Text = .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_CLIENTE").Value
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_CLIENTE").Value), "", .Fields("NR_TELEFONE_CLIENTE").Value)
                    lbl_Codigo.Text = .Fields("CD_PRE_VENDA").Value
                    ' The wallet and payment-form codes go to the editable text boxes, and their
                    ' descriptions go to the labels.
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    lbl_DtEmissao.Text = .Fields("DT_CADASTRO").Value
                    ' ToString turns a DBNull seller into an empty string, which is then bound as
                    ' the CD_VENDEDOR parameter.
                    lbl_Vendedor.Text = .Fields("CD_VENDEDOR").Value.ToString
                    ' The freight type is set to 1 and then validated the same way a typed value
                    ' is, after Variaveis.txt_DescCampo is cleared. The Cancel flag of e is not
                    ' read afterwards.
                    txt_Frete.Text = 1
                    Variaveis.txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    Dim e As New System.ComponentModel.CancelEventArgs
                    txt_Frete_Validating(Me, e)
                End If
                .Close()
            End With
            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then

                st_Pesquisa.Text = "Aguarde... Buscando Produtos da Ordem de Serviço."
                Application.DoEvents()

                ' X_SERVICO = 0 selects the product lines.
                If Busca_Count("SEL_PDV_PRE_VENDA_ITENS", "X_SERVICO = 0 AND CD_PRE_VENDA = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        ' VL_TOTAL is recomputed as VL_UNITARIO * NR_QUANTIDADE rather than read,
                        ' so 4 units at 2.50 give 10.00. NR_QUANTIDADE is also copied into
                        ' NR_QUANTIDADE_FATURAR, so the whole quantity starts out as still to be
                        ' invoiced.
                        Executa_Parametrizado("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                 "(CD_LANCAMENTO,        " &
                                 "CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,     CD_USUARIO,        NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL                   , DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, VL_DESCONTO, PR_DESCONTO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO,NR_QUANTIDADE_FATURAR, CD_VENDEDOR)" &
                                 "SELECT                                ?, " &
                                 "CD_ITEM, CD_ITEM,          CD_PRODUTO, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_UNITARIO * NR_QUANTIDADE,  DS_PRODUTO,  DS_UNIDADE, CD_PRE_VENDA,  VL_DESCONTO, PR_DESCONTO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO,NR_QUANTIDADE,      ? " &
                                 "FROM DBO.SEL_PDV_PRE_VENDA_ITENS " &
                                 "WHERE X_SERVICO = 0 AND CD_PRE_VENDA = ?", lbl_Codigo.Text, lbl_Vendedor.Text, lbl_Codigo.Text)

                        Ajusta_NrItens()
                        Carrega_Grid()

                    End With
                End If

                st_Pesquisa.Text = "Aguarde... Buscando Serviços da Ordem de Serviço."
                Application.DoEvents()

                ' X_SERVICO = 1 selects the service lines of the same view.
                If Busca_Count("SEL_PDV_PRE_VENDA_ITENS", "X_SERVICO = 1 AND CD_PRE_VENDA = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        ' Service lines get the fixed unit 'UN' and X_SERVICO 1, with CD_PRODUTO
                        ' and DS_PRODUTO in the material columns. The pre-sale code goes into both
                        ' CD_LANCAMENTO and CD_IMPORTACAO.
                        .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "(CD_LANCAMENTO,        " &
                                   "CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL                   , DS_MATERIAL, DS_UNIDADE, X_SERVICO, CD_IMPORTACAO,NR_QUANTIDADE_FATURAR)" &
                                 "SELECT                                " & lbl_Codigo.Text & ", " &
                                   "CD_ITEM, CD_ITEM,          CD_PRODUTO, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_UNITARIO * NR_QUANTIDADE, DS_PRODUTO,  'UN',       1,         CD_PRE_VENDA,NR_QUANTIDADE" &
                                 " FROM DBO.SEL_PDV_PRE_VENDA_ITENS " &
                                 "WHERE X_SERVICO = 1 AND CD_PRE_VENDA = " & lbl_Codigo.Text)

                        Ajusta_NrItens()
                        Carrega_Grid()

                    End With
                End If
            End If

            Variaveis.Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Imports one service order and records its code in Cd_Importadores. Orders imported in
    ''' earlier calls are then checked together with this one at the end.
    ''' </summary>
    Public Sub Get_Ordem_Servico()
        Try
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Buscando Ordem de Serviço."
            Application.DoEvents()

            Dim RS As New ADODB.Recordset
            Dim SQL As String = ""
            Dim x_Cabecalho As Boolean = False

            With RS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO " &
                      "WHERE (CD_ORDEM = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                SQL = String.Empty
                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then
                    lbl_Cliente.Text = .Fields("DS_CLIENTE").Value
                    lbl_Cidade.Text = .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_CLIENTE").Value
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_CLIENTE").Value), "", .Fields("NR_TELEFONE_CLIENTE").Value)
                    lbl_Codigo.Text = .Fields("CD_ORDEM").Value
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    lbl_DtEmissao.Text = .Fields("DT_CADASTRO").Value
                    ' The seller code and name are set only when present, so a null keeps whatever
                    ' the controls held before.
                    If Not IsDBNull(.Fields("CD_VENDEDOR").Value) Then
                        txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    End If
                    If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
                        lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                    End If
                    txt_Frete.Text = 1
                    ' IsNumeric is false for DBNull, so an order without a construction site
                    ' leaves txt_Obra unchanged.
                    If IsNumeric(.Fields("CD_OBRA").Value) Then
                        txt_Obra.Text = .Fields("CD_OBRA").Value
                    End If
                    If Not IsDBNull(.Fields("DS_OBRA").Value) Then
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                    End If

                    ' The Contains check keeps each order code once, however many times the same
                    ' order is imported.
                    If Not Cd_Importadores.Contains(Variaveis.Codigo_Pesquisado) Then
                        Cd_Importadores.Add(Variaveis.Codigo_Pesquisado)
                    End If

                    Variaveis.txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    Dim e As New System.ComponentModel.CancelEventArgs
                    txt_Frete_Validating(Me, e)
                End If
                .Close()
                ' The reset happens only here, after Cd_Importadores has used the code. Clearing
                ' it earlier, as the other two methods do, would add 0 to the list.
                Variaveis.Codigo_Pesquisado = 0
            End With
            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then


                st_Pesquisa.Text = "Aguarde... Buscando Produtos da Ordem de Serviço."
                Application.DoEvents()

                If Busca_Count("SEL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        ' NR_QUANTIDADE_SALDO takes the view's NR_ESTOQUE_DISPONIVEL and
                        ' CD_VENDEDOR takes CD_TECNICO. NR_QUANTIDADE goes to
                        ' NR_QUANTIDADE_FATURAR, while NR_QUANTIDADE_FATURADA is copied as is.
                        .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                 "(CD_LANCAMENTO,        " &
                                 "CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE, NR_QUANTIDADE_SALDO,   VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, CD_IMPORTACAO, VL_DESCONTO, VL_DESCONTO_RATEADO, PR_DESCONTO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_VENDEDOR_INDICADOR, CD_VENDEDOR, CD_OBRA, NR_QUANTIDADE_FATURADA,NR_QUANTIDADE_FATURAR, CD_LOTE, CD_ALMOXARIFADO )" &
                                 "SELECT                                " & lbl_Codigo.Text & ", " &
                                 "CD_ITEM, CD_ITEM,          CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, NR_ESTOQUE_DISPONIVEL, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, CD_ORDEM,      VL_DESCONTO, VL_DESCONTO_RATEADO, PR_DESCONTO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_VENDEDOR_INDICADOR, CD_TECNICO, CD_OBRA, NR_QUANTIDADE_FATURADA,NR_QUANTIDADE,        CD_LOTE, CD_ALMOXARIFADO" &
                                 " FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                 "WHERE CD_ORDEM = " & lbl_Codigo.Text)

                        Ajusta_NrItens()
                        Carrega_Grid()

                    End With
                End If

                st_Pesquisa.Text = "Aguarde... Buscando Serviços da Ordem de Serviço."
                Application.DoEvents()

                If Busca_Count("SEL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Codigo.Text) > 0 Then
                    With ConexaoBd.CnBanco
                        ' Services come from a separate view, with unit 'UN' and X_SERVICO 1, and
                        ' the technician is again stored as CD_VENDEDOR.
                        .Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "(CD_LANCAMENTO,        " &
                                   "CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, X_SERVICO, CD_IMPORTACAO, CD_VENDEDOR_INDICADOR, CD_VENDEDOR, CD_OBRA, NR_QUANTIDADE_FATURADA,VL_DESCONTO, NR_QUANTIDADE_FATURAR)" &
                                 "SELECT                                " & lbl_Codigo.Text & ", " &
                                   "CD_ITEM, CD_ITEM,          CD_SERVICO, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_SERVICO,  'UN',       DS_OBS, 1,         CD_ORDEM,      CD_VENDEDOR_INDICADOR, CD_TECNICO,  CD_OBRA, NR_QUANTIDADE_FATURADA,VL_DESCONTO, NR_QUANTIDADE" &
                                 " FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " &
                                 "WHERE CD_ORDEM = " & lbl_Codigo.Text)

                        Ajusta_NrItens()
                        Carrega_Grid()

                    End With
                End If
            End If

            ' Runs after the If, so it is called even when the order was not found, with the codes
            ' gathered so far.
            Verifica_Mesmo_Vendedor_Indicador(Cd_Importadores)

            Variaveis.Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs a parameterized statement on the shared connection. Values are appended in order and
    ''' matched to the ? markers by position, so their count and order must match the SQL text. Each
    ''' value is sent as adVarWChar.
    ''' </summary>
    Private Sub Executa_Parametrizado(ByVal SQL As String, ByVal ParamArray Valores() As String)
        Dim Cmd As New ADODB.Command
        With Cmd
            .ActiveConnection = ConexaoBd.CnBanco
            .CommandType = ADODB.CommandTypeEnum.adCmdText
            .CommandText = SQL
            For Each Valor As String In Valores
                ' Math.Max keeps the declared size at least 1, so an empty string still gets a
                ' positive size; for "123" the size is 3. Each value must be non-Nothing, since
                ' its Length is read.
                .Parameters.Append(.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Valor.Length, 1), Valor))
            Next
            ' Executed without reading any result rows.
            .Execute()
        End With
    End Sub
End Class
