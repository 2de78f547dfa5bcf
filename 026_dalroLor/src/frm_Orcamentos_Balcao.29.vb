' Turns the counter quote shown on the form into a service order. It first checks that the quote
' has a numeric key, that its status allows generation, that it is not merged and that no order
' already points to it. After the user confirms, it copies the header from SEL_ORCAMENTOS into
' TBL_ORDEM_SERVICO with one INSERT ... SELECT and reads back the new order key. That key is then
' used for each material and service row copied from the quote, and for the checksum calls. When
' done, it may finalize the quote depending on configuration, then opens the configured order
' screen for the new key.
Imports dalroLor.Variaveis
Imports dalroLor.Procedures

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form

    ''' <summary>
    ''' Runs its checks in order and stops at the first failure, so no row is written until every
    ''' check and the confirmation pass.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico()

        ' The three recordsets start as Nothing so the Catch block can hand all of them to
        ' Fechar_Recordset, even when the failure happens before some of them are created.
        Dim RsConsulta As ADODB.Recordset = Nothing
        Dim RsOrcamentosMateriais As ADODB.Recordset = Nothing
        Dim RsOrcamentosServicos As ADODB.Recordset = Nothing

        Try

            ' With no numeric quote key on screen the method returns without any message.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' The permission check runs only when the status code is numeric; a blank status skips
            ' it and generation continues.
            If IsNumeric(txt_Status_Situacao.Text) Then ' Se Aberto TRUE

                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permiter Gerar Orçamento."
                Application.DoEvents()

                ' Reads the X_PERMITIR_GERAR_ORDEM_SERVICO flag of the current status row; a False
                ' value (after CBool) blocks generation.
                If CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_ORDEM_SERVICO",
                                            "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text)) = False Then
                    MsgBox("Situação do Lançamento não Permite Gerar Ordem de Serviço!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            ' Merged quotes are refused before any database lookup for existing orders.
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Gerar Ordem de Serviço.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            RsConsulta = New ADODB.Recordset
            Dim mySql As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With RsConsulta
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fill RecordCount, which the duplicate test below
                ' relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                mySql = "SELECT " &
                            "CD_ORDEM " &
                        "FROM " &
                            "DBO.TBL_ORDEM_SERVICO " &
                        "WHERE " &
                            "CD_ORCAMENTO = " & CLng(txt_Codigo.Text)

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConsulta, mySql)
                mySql = String.Empty

                ' Any order whose CD_ORCAMENTO equals this quote blocks a second generation; the
                ' message shows CD_ORDEM of the current (first) matching row.
                If .RecordCount > 0 Then

                    MsgBox("Atenção! Ordem de Serviço já Gerada com essa Nota!" & vbNewLine &
                           "Código do Lançamento da Ordem de Serviço: " & !CD_ORDEM.Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    ' There is no Finally block, so the recordset is closed here before the early
                    ' exit.
                    .Close()
                    Exit Sub

                End If

                .Close()
                RsConsulta = Nothing
            End With

            ' DefaultButton2 makes "No" the default, so pressing Enter cancels without writing
            ' anything.
            If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            Dim Codigo_Status, Dt_Entrega, _
                Data_Hora_Servidor As String
            Dim Codigo_Tipo_Atendimento As Integer

            ' Paired with Loading_Fim further down, after all rows are written.
            Loading_Inicia()

            ' The default order status comes from the quote configuration's CD_STATUS_PADRAO. It
            ' falls back to "1" when there is no table or row, or when the value is empty or not
            ' numeric. For example, a DBNull becomes "" through ToString and then "1".
            Codigo_Status = ""
            Dim ds_Config As New DataSet
            ds_Config = Get_Configuracoes_Orcamentos()
            If ds_Config.Tables.Count > 0 Then
                If ds_Config.Tables(0).Rows.Count > 0 Then
                    Codigo_Status = ds_Config.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
                End If
            End If

            If IsNumeric(Codigo_Status) = False Then
                Codigo_Status = "1"
            End If

            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
            Application.DoEvents()

            ' A blank or unparseable delivery date is replaced by the server date. Otherwise the
            ' text is parsed as dd/MM/yyyy, which matches the CONVERT style 103 (dd/mm/yyyy) used
            ' in the INSERT below.
            Dt_Entrega = If(String.IsNullOrEmpty(txt_DtEntrega.Text) Or IsDate(txt_DtEntrega.Text) = False, Busca_DataHora_Servidor(1), Date.ParseExact(txt_DtEntrega.Text, "dd/MM/yyyy", Nothing))
            Data_Hora_Servidor = Busca_DataHora_Servidor(1)


            ' A result of 0 is written as SQL null in the CD_TIPO_ATENDIMENTO slot ({0}); any
            ' other value is written as the number.
            Codigo_Tipo_Atendimento = BuscarTipoAtendimento()

            ' Columns map by position, so CD_ENTIDADE fills CD_CLIENTE and DS_ENTIDADE fills
            ' DS_CLIENTE; both lists have 27 entries and must stay aligned. The user columns, the
            ' status and the literals 18 and 1 come from code, and a null VL_COTACAO becomes 1.
            ' String.Format applies only to the literal that holds {0}, and the quote key is
            ' appended after it. For example, type 5 and quote 123 end the statement with "..., 5
            ' FROM DBO.SEL_ORCAMENTOS WHERE CD_ORCAMENTO = 123".
            mySql = "INSERT INTO DBO.TBL_ORDEM_SERVICO(" &
                        "CD_EMPRESA, " &
                        "CD_FILIAL, " &
                        "CD_USUARIO, " &
                        "CD_USUARIOAT, " &
                        "CD_STATUS, " &
                        "CD_ORIGEM_DADOS, " &
                        "CD_STATUS_SITUACAO, " &
                        "DT_CADASTRO, " &
                        "DT_ATUALIZACAO, " &
                        "DT_LANCAMENTO, " &
                        "DT_ENTREGA, " &
                        "CD_CLIENTE, " &
                        "CD_CARTEIRA, " &
                        "CD_FORMA_PAGAMENTO, " &
                        "DT_EMISSAO, " &
                        "DS_CLIENTE, " &
                        "DS_OBS, " &
                        "NR_TELEFONE, " &
                        "VL_TOTAL, " &
                        "NR_ITENS, " &
                        "CD_ORCAMENTO, " &
                        "CD_TABELA_PRECO, " &
                        "VL_COTACAO, " &
                        "VL_DESCONTO, " &
                        "PR_DESCONTO, " &
                        "CD_VENDEDOR, " &
                        "CD_TIPO_ATENDIMENTO" &
                    ")" &
                    "SELECT	" &
                        "CD_EMPRESA, " &
                        "CD_FILIAL, " &
                         Codigo_Usuario & " , " &
                         Codigo_Usuario & ", " &
                         Codigo_Status & ", " &
                         "18, " &
                        "CD_STATUS_SITUACAO, " &
                        "GETDATE(), " &
                        "GETDATE(), " &
                        "CONVERT(DATETIME, '" & Data_Hora_Servidor & "', 103), " &
                        "CONVERT(DATETIME, '" & Dt_Entrega & String.Format("', 103), CD_ENTIDADE, " &
                        "CD_CARTEIRA, " &
                        "CD_FORMA_PAGAMENTO, " &
                        "DT_EMISSAO, " &
                        "DS_ENTIDADE, " &
                        "DS_OBS, " &
                        "1 AS NR_TELEFONE, " &
                        "VL_TOTAL, " &
                        "NR_ITENS, " &
                        "CD_ORCAMENTO, " &
                        "CD_TABELA_PRECO, " &
                        "ISNULL(VL_COTACAO, 1), " &
                        "VL_DESCONTO , " &
                        "PR_DESCONTO, " &
                        "CD_VENDEDOR, " &
                        "{0} " &
                    "FROM " &
                        "DBO.SEL_ORCAMENTOS " &
                    "WHERE " &
                        "CD_ORCAMENTO = ", If(Codigo_Tipo_Atendimento = 0, "null", Codigo_Tipo_Atendimento)) & lbl_Cod.Text

            ' Inserts only the header; item and service rows follow one statement at a time.
            ConexaoBd.CnBanco.Execute(mySql)

            ' Must run right after the header insert. The key it returns becomes CD_ORDEM for
            ' every item and service row and for the checksum filters below.
            Dim CodigoOrdemServico As Long = Busca_Identity("TBL_ORDEM_SERVICO")

            ' Records the header checksum as soon as the row exists; it is recalculated for all
            ' three tables once the items are written.
            GravarMD5($"CD_ORDEM = {CodigoOrdemServico}", "TBL_ORDEM_SERVICO")

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
            Application.DoEvents()

            RsOrcamentosMateriais = New ADODB.Recordset

            'Buscar codigo da filial
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."
            Application.DoEvents()
            Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Orçamento."
            Application.DoEvents()

            With RsOrcamentosMateriais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Every numeric column read here is later passed through CDbl when it is written.
                mySql = "SELECT " &
                            "CD_ITEM, " &
                            "CD_MATERIAL, " &
                            "DS_MATERIAL, " &
                            "DS_UNIDADE, " &
                            "DS_OBS, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "CD_DEPARTAMENTO, " &
                            "CD_SUBDEPARTAMENTO, " &
                            "VL_DESCONTO, " &
                            "PR_DESCONTO, " &
                            "VL_DESCONTO_RATEADO, " &
                            "CD_VENDEDOR ," &
                            "CD_TABELA_PRECO, " &
                            "PR_COMISSAO, " &
                            "NR_ALTURA, " &
                            "NR_COMPRIMENTO, " &
                            "NR_ESPESSURA, " &
                            "NR_LARGURA, " &
                            "NR_QUANTIDADE_METRAGEM, " &
                            "NR_INDICE_PESO, " &
                            "NR_CORTE, " &
                            "NR_DENSIDADE " &
                        "FROM " &
                            "DBO.SEL_ORCAMENTOS_ITENS " &
                        "WHERE " &
                            "CD_ORCAMENTO = " & lbl_Cod.Text

                ' With a client-side cursor location ADO supplies a static cursor, so RecordCount
                ' is known before the loop.
                .Open(mySql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            End With
            mySql = String.Empty

            ' iCont renumbers CD_ITEM from 1 in read order, ignoring the quote's own item numbers.
            ' For example, quote items 3, 7 and 9 become 1, 2 and 3. It is reset to 1 for
            ' services, so both tables start at 1.
            Dim iCont As Long = 0
            Dim mySqlIns As Object
            If RsOrcamentosMateriais.RecordCount > 0 Then

                iCont = 1
                ' Runs only when the quote has material lines; an empty quote still keeps its
                ' header order.
                Do While Not RsOrcamentosMateriais.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"
                    Application.DoEvents()

                    ' Text values have their single quotes doubled, and nullable columns are
                    ' written as the literal NULL. Numbers go through CDbl and then have ","
                    ' replaced by "." because a comma-decimal locale renders 12.5 as "12,5", which
                    ' SQL would read as two values; after the replace it is "12.5". CD_TECNICO
                    ' receives the line's CD_VENDEDOR. VL_CUSTO_MEDIO comes from a subquery on the
                    ' stock row for this material in the current company and branch, and gives
                    ' NULL when that row is missing.
                    mySqlIns = "INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(" &
                                        "    CD_ORDEM, " &
                                        "    CD_USUARIO, " &
                                        "    CD_USUARIOAT, " &
                                        "    CD_ITEM, " &
                                        "    CD_MATERIAL, " &
                                        "    DS_MATERIAL, " &
                                        "    DS_UNIDADE, " &
                                        "    DS_OBS, " &
                                        "    CD_DEPARTAMENTO, " &
                                        "    CD_SUBDEPARTAMENTO, " &
                                        "    DT_CADASTRO, " &
                                        "    DT_ATUALIZACAO, " &
                                        "    NR_QUANTIDADE, " &
                                        "    VL_UNITARIO, " &
                                        "    VL_TOTAL, " &
                                        "    CD_TECNICO, " &
                                        "    VL_CUSTO_MEDIO, " &
                                        "    VL_DESCONTO, " &
                                        "    PR_DESCONTO, " &
                                        "    VL_DESCONTO_RATEADO, " &
                                        "    CD_TABELA_PRECO, " &
                                        "    PR_COMISSAO, " &
                                        "    NR_ALTURA, " &
                                        "    NR_COMPRIMENTO, " &
                                        "    NR_ESPESSURA, " &
                                        "    NR_LARGURA, " &
                                        "    NR_QUANTIDADE_METRAGEM, " &
                                        "    NR_INDICE_PESO, " &
                                        "    NR_CORTE, " &
                                        "    NR_DENSIDADE) " &
                                    "VALUES 	 " &
                                        "(" & CodigoOrdemServico & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & iCont & ", " &
                                        RsOrcamentosMateriais!CD_MATERIAL.Value & ", '" &
                                        Replace(RsOrcamentosMateriais!DS_MATERIAL.Value & "", "'", "''") & "', '" &
                                        Replace(RsOrcamentosMateriais!DS_UNIDADE.Value & "", "'", "''") & "', " &
                                        IIf(IsDBNull(RsOrcamentosMateriais!DS_OBS.Value), "NULL", "'" & Replace(RsOrcamentosMateriais!DS_OBS.Value & "", "'", "''") & "'") & ", " &
                                        IIf(IsDBNull(RsOrcamentosMateriais!CD_DEPARTAMENTO.Value), "NULL", RsOrcamentosMateriais!CD_DEPARTAMENTO.Value) & ", " &
                                        IIf(IsDBNull(RsOrcamentosMateriais!CD_SUBDEPARTAMENTO.Value), "NULL", RsOrcamentosMateriais!CD_SUBDEPARTAMENTO.Value) & ", " &
                                        "GETDATE(),    GETDATE(),      " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_QUANTIDADE.Value), ",", ".") & ", " & Replace(CDbl(RsOrcamentosMateriais!VL_UNITARIO.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!VL_TOTAL.Value), ",", ".") & ", " &
                                        If(IsDBNull(RsOrcamentosMateriais!CD_VENDEDOR.Value), "NULL", RsOrcamentosMateriais!CD_VENDEDOR.Value) & ", " &
                                        "(SELECT VL_CUSTO_MEDIO FROM TBL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = " & RsOrcamentosMateriais!CD_MATERIAL.Value & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & "), " &
                                        Replace(CDbl(RsOrcamentosMateriais!VL_DESCONTO.Value), ",", ".") & ", " & Replace(CDbl(RsOrcamentosMateriais!PR_DESCONTO.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!VL_DESCONTO_RATEADO.Value), ",", ".") & ", " &
                                        If(IsDBNull(RsOrcamentosMateriais!CD_TABELA_PRECO.Value), "null", RsOrcamentosMateriais!CD_TABELA_PRECO.Value) & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!PR_COMISSAO.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_ALTURA.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_COMPRIMENTO.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_ESPESSURA.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_LARGURA.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_QUANTIDADE_METRAGEM.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_INDICE_PESO.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_CORTE.Value), ",", ".") & ", " &
                                        Replace(CDbl(RsOrcamentosMateriais!NR_DENSIDADE.Value), ",", ".") & ") "


                    ' Each line is written by its own statement as the cursor advances.
                    ConexaoBd.CnBanco.Execute(mySqlIns)

                    ' The counter advances together with the cursor, keeping CD_ITEM consecutive.
                    iCont = iCont + 1
                    RsOrcamentosMateriais.MoveNext()
                Loop
            End If

            ' Released before the services recordset is created, so at most one item recordset is
            ' open at a time.
            RsOrcamentosMateriais.Close()
            RsOrcamentosMateriais = Nothing

            'Servicos
            RsOrcamentosServicos = New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços Orçamento."
            Application.DoEvents()

            With RsOrcamentosServicos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' DS_UNIDADE is selected here but is not written to the service table below.
                mySql = "SELECT " &
                            "CD_ITEM, " &
                            "CD_SERVICO, " &
                            "DS_SERVICO, " &
                            "DS_UNIDADE, " &
                            "DS_OBS, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "CD_DEPARTAMENTO, " &
                            "CD_SUBDEPARTAMENTO, " &
                            "VL_DESCONTO, " &
                            "PR_DESCONTO, " &
                            "CD_VENDEDOR , " &
                            "CD_TABELA_PRECO, " &
                            "PR_COMISSAO  " &
                        "FROM " &
                            "DBO.SEL_ORCAMENTOS_SERVICOS " &
                        "WHERE " &
                            "CD_ORCAMENTO = " & lbl_Cod.Text

                .Open(mySql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            End With
            mySql = String.Empty

            ' Services are copied independently of materials; a quote with only services still
            ' gets service rows numbered from 1.
            If RsOrcamentosServicos.RecordCount > 0 Then

                iCont = 1
                Do While Not RsOrcamentosServicos.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"
                    Application.DoEvents()

                    ' Uses the same quoting, NULL and decimal-point rules as the material insert.
                    ' It has no cost subquery, and CD_TECNICO again receives CD_VENDEDOR.
                    mySqlIns = "INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(" &
                                        "    CD_ORDEM, " &
                                        "    CD_USUARIO, " &
                                        "    CD_USUARIOAT, " &
                                        "    CD_ITEM, " &
                                        "    CD_SERVICO, " &
                                        "    DS_SERVICO, " &
                                        "    DS_OBS, " &
                                        "    CD_DEPARTAMENTO, " &
                                        "    CD_SUBDEPARTAMENTO, " &
                                        "    DT_CADASTRO," &
                                        "    DT_ATUALIZACAO, " &
                                        "    NR_QUANTIDADE, " &
                                        "    VL_UNITARIO, " &
                                        "    VL_TOTAL, " &
                                        "    CD_TECNICO, " &
                                        "    VL_DESCONTO, " &
                                        "    PR_DESCONTO, " &
                                        "    CD_TABELA_PRECO," &
                                        "    PR_COMISSAO )" &
                                    "VALUES 	  " &
                                        "(" & CodigoOrdemServico & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & iCont & ", " &
                                            RsOrcamentosServicos!CD_SERVICO.Value & ", '" &
                                            Replace(RsOrcamentosServicos!DS_SERVICO.Value & "", "'", "''") & "', " &
                                            IIf(IsDBNull(RsOrcamentosServicos!DS_OBS.Value), "NULL", "'" & Replace(RsOrcamentosServicos!DS_OBS.Value & "", "'", "''") & "'") & ", " &
                                            IIf(IsDBNull(RsOrcamentosServicos!CD_DEPARTAMENTO.Value), "NULL", RsOrcamentosServicos!CD_DEPARTAMENTO.Value) & ", " &
                                            IIf(IsDBNull(RsOrcamentosServicos!CD_SUBDEPARTAMENTO.Value), "NULL", RsOrcamentosServicos!CD_SUBDEPARTAMENTO.Value) & ", " &
                                            "GETDATE(),   GETDATE(),      " &
                                            Replace(CDbl(RsOrcamentosServicos!NR_QUANTIDADE.Value), ",", ".") & ", " & Replace(CDbl(RsOrcamentosServicos!VL_UNITARIO.Value), ",", ".") & ", " &
                                            Replace(CDbl(RsOrcamentosServicos!VL_TOTAL.Value), ",", ".") & ", " &
                                            If(IsDBNull(RsOrcamentosServicos!CD_VENDEDOR.Value), "NULL", RsOrcamentosServicos!CD_VENDEDOR.Value) & ", " &
                                            Replace(CDbl(RsOrcamentosServicos!VL_DESCONTO.Value), ",", ".") & ", " & Replace(CDbl(RsOrcamentosServicos!PR_DESCONTO.Value), ",", ".") & ", " &
                                            If(IsDBNull(RsOrcamentosServicos!CD_TABELA_PRECO.Value), "null", RsOrcamentosServicos!CD_TABELA_PRECO.Value) & ", " &
                                            Replace(CDbl(RsOrcamentosServicos!PR_COMISSAO.Value), ",", ".") & ")"


                    ' One INSERT per service line, using the same CD_ORDEM as the header.
                    ConexaoBd.CnBanco.Execute(mySqlIns)

                    iCont = iCont + 1
                    RsOrcamentosServicos.MoveNext()
                Loop
            End If

            ' Closed here on the normal path; the Catch block covers the failure path.
            RsOrcamentosServicos.Close()
            RsOrcamentosServicos = Nothing

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' When the branch configuration asks for it, sets the quote status field to 2 and runs
            ' its validation handler, which reuses the form's own status-change logic to finalize
            ' the quote.
            If Repositorio.BuscarPorQuery(Of Boolean)($"SELECT X_FINALIZAR_ORCAMENTO_GERAR_ORDEM_SERVICO FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}") Then
                ed_Status.Text = 2
                ed_Status_Validating(Me, e)
            End If

            ' Called before the success message box, so the loading indicator is gone while the
            ' user reads it.
            Loading_Fim()

            MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & CodigoOrdemServico, MsgBoxStyle.Information, My.Application.Info.Title)

            ' The new key goes into the shared Codigo_Pesquisado, and frm_Nome is set before any
            ' order screen is created, so both are already in place when that screen starts.
            Codigo_Pesquisado = CodigoOrdemServico

            If Codigo_Pesquisado > 0 Then

                frm_Nome = "CHAMOU_CADASTRO"

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Ordem Serviço Padrão."
                Application.DoEvents()

                Dim st_Tela_Padrao As String = ""

                ' NR_TELA_ORDEM_SERVICO_ABRIR chooses the screen for the current company and
                ' branch.
                st_Tela_Padrao = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_ORDEM_SERVICO_ABRIR",
                                            "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)

                If IsNumeric(st_Tela_Padrao) Then
                    ' The string is compared against integer cases; "1" opens the simplified
                    ' screen, while "0", any other number, or a non-numeric value opens the full
                    ' order screen.
                    Select Case st_Tela_Padrao
                        Case 0
                            ' An existing instance is disposed first, so the default form instance
                            ' is created fresh when it is accessed again.
                            If frm_Ordem_Servico.IsDisposed = False Then
                                frm_Ordem_Servico.Dispose()
                            End If
                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico)
                        Case 1
                            If frm_Ordem_Servico_Simplificado.IsDisposed = False Then
                                frm_Ordem_Servico_Simplificado.Dispose()
                            End If
                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico_Simplificado)
                        Case Else
                            If frm_Ordem_Servico.IsDisposed = False Then
                                frm_Ordem_Servico.Dispose()
                            End If
                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico)
                    End Select
                Else
                    If frm_Ordem_Servico.IsDisposed = False Then
                        frm_Ordem_Servico.Dispose()
                    End If
                    CentraMDIFilho(frm_Principal, frm_Ordem_Servico)
                End If

                ' Checksums are recalculated for the header, items and services after all rows
                ' exist, so they cover the finished order.
                GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO")
                GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_ITENS")
                GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_SERVICOS")

            End If

            CodigoOrdemServico = Nothing

        Catch Ex As Exception
            ' Closes whichever recordsets are still open, then reports the message with the method
            ' name through Trata_Erros.
            Fechar_Recordset(RsConsulta)
            Fechar_Recordset(RsOrcamentosMateriais)
            Fechar_Recordset(RsOrcamentosServicos)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
