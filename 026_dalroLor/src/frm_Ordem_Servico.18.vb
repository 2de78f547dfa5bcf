' Turns the service order open on this form into a production order inside one database
' transaction. It stops early if an order already exists, if the service order has no product or
' service value, or if its status is marked as grouped. Otherwise the header row is inserted, and
' its identity key links every produced-item and consumption row written afterwards. The service
' quantity read from the services view picks the path: one order with products, the
' band-preparation consumption for each product, services and technical-sheet consumption, or one
' order with only the services. Any exception cancels the transaction and is reported through
' Trata_Erros.
Imports ADODB

Imports System.Reflection.MethodBase

Partial Public Class frm_Ordem_Servico

#Region "Procedures"

#Region "Produção"

    ''' <summary>
    ''' Runs on the UI thread and updates frm_Principal's status bar before each step. Every write
    ''' goes through CnBanco between Transacao_Iniciar and Transacao_Finalizar, so a failure at any
    ''' point cancels them all in the Catch block.
    ''' </summary>
    Private Sub Gera_Ordem_Producao()
Inicio:
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Ordem de Serviço já Gerou Ordem de Produção."
            ' DoEvents lets the status bar repaint before the blocking database call that follows.
            ' The same pattern repeats before each later step.
            Application.DoEvents()

            Dim rs As New Recordset
            Dim Sql As String = ""
            Dim Verifica As String
            Dim Cd_Classificacao_Status_Caso_Agrupado As String
            Dim Qt_Materiais_Servico_OS As String
            Dim Cd_Ordem_Prod_Gerada As String
            Dim Msg_Final As String

            With rs
                ' A client-side cursor makes RecordCount return the real row count. The checks
                ' below rely on that count instead of reading EOF.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '*****************************************************************************
            '* Consiste se o Pedido já não Gerou Ordem de Produção                       *
            '*****************************************************************************
            Sql = "SELECT CD_ENTRADA, " & _
                  "       CD_ORDEM_SERVICO " & _
                  "  FROM DBO.TBL_ORDEM_PRODUCAO " & _
                  " WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
            ' Looks up production orders already tied to this service order. Any row found means
            ' generation must not run a second time.
            Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
            Sql = String.Empty

            ' Finding a row shows the existing order's CD_ENTRADA and exits before any transaction
            ' is opened, so nothing is written.
            If rs.RecordCount > 0 Then
                MsgBox("Atenção! Ordem de Produção Já Gerada." & vbNewLine & _
                       "Código da Ordem de Produção: " & rs.Fields("CD_ENTRADA").Value, vbExclamation + vbOKOnly, My.Application.Info.Title)
                rs.Close()
                rs = Nothing
                Exit Sub
            End If

            rs.Close()

            rs = Nothing
            '*****************************************************************************
            '*****************************************************************************

            '*****************************************************************************
            '* Consiste se a OS Possui Itens, se Não Possui Não Deixa Gerar              *
            '*****************************************************************************
            If CDbl(ed_VlProdutos.Text) <= 0 And CDbl(ed_VlServicos.Text) <= 0 Then
                ' Reached only when both the product total and the service total are zero or less.
                ' A blank or non-numeric total box makes CDbl throw first, and control then goes
                ' to the Catch block.
                Call Transacao_Cancelar(Me)
                MsgBox("Nenhum Produto/Serviço Existente na Ordem de Serviço Atual!" & vbNewLine & _
                       "Impossível Gerar Ordem de Produção.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If
            '*****************************************************************************
            '*****************************************************************************

            '*****************************************************************************
            '* Busca Status a Utilizar Caso Agrupado                                     *
            '*****************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            Application.DoEvents()

            ' Reads the X_AGRUPAMENTO flag of the order's current status. An empty result skips
            ' the grouping check entirely.
            Cd_Classificacao_Status_Caso_Agrupado = Busca_Campo_Tabela(GetCurrentMethod.Name, Me.Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & ed_Status.Text, "", "")

            If Trim(Cd_Classificacao_Status_Caso_Agrupado) <> "" Then
                ' A true flag means the order is grouped under another entry, so generation is
                ' refused. A value that CBool cannot read as a boolean throws and ends in the
                ' Catch block.
                If CBool(Cd_Classificacao_Status_Caso_Agrupado) = True Then
                    MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Ordem de Produção!", _
                            vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            End If
            '*****************************************************************************
            '*****************************************************************************

            '*****************************************************************************
            '* Busca quantidade dos serviços existentes no OS                            *
            '*****************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Buscando Quantidade Serviço Ordem Serviço."
            Application.DoEvents()

            ' The single NR_QUANTIDADE value returned from the services view decides the branch
            ' below. For example, "3" leads to the services-only path, while "1" or an empty
            ' result (forced to "0") leads to the full single-order path.
            Qt_Materiais_Servico_OS = Busca_Campo_Tabela(GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "SEL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text, "", "")

            If Not IsNumeric(Qt_Materiais_Servico_OS) Then
                Qt_Materiais_Servico_OS = "0"
            End If
            '*****************************************************************************
            '*****************************************************************************

            Cd_Ordem_Prod_Gerada = ""
            ' Msg_Final is filled only on the services-only path. Cd_Ordem_Prod_Gerada stays empty
            ' until an identity is read back.
            Msg_Final = ""

            ' Loading_Inicia is paired with the Loading_Fim call made after the commit.
            Call Loading_Inicia(False)

            ' From here on, every INSERT belongs to one transaction. If it cannot be opened, the
            ' method stops without writing anything.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            '*****************************************************************************
            '* Inclui Ordem de Produção                                                  *
            '*****************************************************************************
            If CDbl(Qt_Materiais_Servico_OS) <= 1 Then

                '*****************************************************************************
                '* Inclui Ordem Produção                                             *
                '*****************************************************************************
                frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
                ' Full path: used when the service quantity is 1 or less. It writes one header,
                ' then products, optional services and technical-sheet consumption, all keyed to
                ' that header.
                Application.DoEvents()

                ' Header row. CD_OBRA becomes NULL unless the work field is numeric. Quotes in the
                ' notes are doubled and the notes gain a trailing reference: notes "Urgente" on
                ' order 57 become "Urgente IMPORTADO ORDEM DE SERVICO NR. 57". Dates are sent as
                ' yyyy/MM/dd, so the text does not depend on the client locale. A non-numeric
                ' client field makes CLng throw.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (    CD_USUARIO,             CD_USUARIOAT,           CD_EMPRESA,             CD_FILIAL, " & _
                                "        CD_STATUS,  CD_OBRA,                                                           CD_CLIENTE,                  " & _
                                "CD_ORDEM_SERVICO,         DS_OBS,                                                                                " & _
                                "                                    DT_ENTREGA,                                                                          " & _
                                "DT_ENTRADA,                                                                          DT_CADASTRO, DT_ATUALIZACAO) " & _
                                "VALUES                             (" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", 1, " & _
                                "    " & IIf(IsNumeric(txt_Obra.Text), txt_Obra.Text, "NULL") & ", " & _
                                CLng(txt_Cliente.Text) & ", " & _
                                lbl_Cod.Text & ", '" & _
                                IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") & _
                                "IMPORTADO ORDEM DE SERVICO NR. " & _
                                lbl_Cod.Text & "', " & _
                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " & _
                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "',102), " & _
                                "GETDATE(),   GETDATE())")


                ' The key returned here becomes CD_ENTRADA for every child row. If it is not
                ' numeric, no child rows are written, but the header is still committed.
                Cd_Ordem_Prod_Gerada = Busca_Identity("TBL_ORDEM_PRODUCAO")

                If IsNumeric(Cd_Ordem_Prod_Gerada) Then

                    '*****************************************************************************
                    '* Pesquisa Itens da Ordem de Serviço                                        *
                    '*****************************************************************************
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Ordem Serviço."
                    Application.DoEvents()

                    ' Contador numbers CD_ITEM across the products and then the services of this
                    ' order, so the numbers keep running from one loop into the next. The same
                    ' value goes into CD_ITEM_PRODUZIDO of consumption rows to tie them to their
                    ' produced item.
                    Dim Contador As Long = 1

                    Dim Cd_Item_Consumo As Long = 0

                    Dim _Rs As New Recordset
                    With _Rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Each row of the items view is one product to produce, with optional
                    ' band-preparation drawing and cushion data on the same row.
                    Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text

                    Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, _Rs, Sql)
                    Sql = String.Empty

                    If _Rs.RecordCount > 0 Then

                        ' Cd_Desenho_Preparacao_Banda and NR_QUANTIDADE are reused by both the
                        ' drawing block and the cushion block. Each block overwrites them before
                        ' use, so no value leaks from one item to the next.
                        Dim Cd_Custo_Consumo, Cd_Material_Produzir, Cd_Desenho_Preparacao_Banda As String
                        Dim NR_QUANTIDADE As String

                        Cd_Custo_Consumo = ""
                        Cd_Desenho_Preparacao_Banda = ""
                        NR_QUANTIDADE = ""

                        Do While _Rs.EOF = False

                            '*****************************************************************************
                            '* Grava Consumo - Produto a Utilizar Na Fabricação                          *
                            '*****************************************************************************
                            Dim Cd_Almoxarifado_OP As String = ""

                            ' When warehouse control is on, produced items go to the default
                            ' warehouse. Otherwise the column is written as NULL.
                            If X_Usa_Controle_Almoxarifado Then
                                Cd_Almoxarifado_OP = Cd_Almoxarifado_Padrao
                            End If


                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Ordem Produção."
                            Application.DoEvents()
                            ' Produced and requested quantities get the same value. CDbl followed
                            ' by Replace turns a comma-decimal locale string such as "2,5" into
                            ' "2.5", which SQL reads as a number. Descriptions go through
                            ' Texto_Sql_Literal, so a null becomes an empty string.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (    CD_ENTRADA,                  CD_MATERIAL,               " & _
                                            "          CD_ITEM,         CD_USUARIO,             CD_USUARIOAT,             DS_MATERIAL,               " & _
                                            "             DS_UNIDADE,                          NR_QUANTIDADE_PRODUZIDA, " & _
                                            "                           NR_QUANTIDADE_SOLICITADA,                                    " & _
                                            "DT_CADASTRO, DT_ATUALIZACAO , CD_ALMOXARIFADO ) " & _
                            "VALUES                                               (" & Cd_Ordem_Prod_Gerada & ", " & _
                                                _Rs.Fields("CD_MATERIAL").Value & ", " & _
                                                Contador & ", " & _
                                                Codigo_Usuario & ", " & _
                                                Codigo_Usuario & ", '" & _
                                                Texto_Sql_Literal(_Rs.Fields("DS_MATERIAL").Value) & "', '" & _
                                                Texto_Sql_Literal(_Rs.Fields("DS_UNIDADE").Value) & "', " & _
                                                Replace(CDbl(_Rs.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                Replace(CDbl(_Rs.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                "GETDATE(),   GETDATE(), " & _
                                                IIf(Trim(Cd_Almoxarifado_OP) = "", "NULL", Cd_Almoxarifado_OP) & ")")

                            ' The user is asked once per product row, inside the open transaction.
                            ' Answering Yes calls GravarCustosAgregadosAutomatico with the new
                            ' order and the product code. CInt throws if either code exceeds the
                            ' Int32 range.
                            If MsgBox("Gerar Custos Agregados?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call GravarCustosAgregadosAutomatico(CInt(Cd_Ordem_Prod_Gerada), CInt(_Rs.Fields("CD_MATERIAL").Value))
                            End If

                            ' The drawing block runs only when the item has a numeric drawing
                            ' code; a DBNull fails IsNumeric. The consumed quantity is length ×
                            ' index, for example 12 × 0.5 = 6.
                            If IsNumeric(_Rs.Fields("CD_DESENHO_PREPARACAO_BANDA").Value) Then
                                Cd_Desenho_Preparacao_Banda = _Rs.Fields("CD_DESENHO_PREPARACAO_BANDA").Value
                                NR_QUANTIDADE = CDbl(_Rs.Fields("NR_COMPRIMENTO_PREPARACAO_BANDA").Value * _Rs.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO_DESENHO_PREPARACAO_BANDA").Value)

                                '*****************************************************************************
                                '* Pesquisa Próximo Código do Item a Gerar ao Produto Consumo                *
                                '*****************************************************************************
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Código Item Consumo - Desenho"
                                Application.DoEvents()

                                ' The next consumption item number is the number of consumption
                                ' rows already written for this order plus one. For example, 2
                                ' existing rows give 3. The count runs on the same connection, so
                                ' it sees rows inserted earlier in this transaction.
                                Cd_Item_Consumo = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Cd_Ordem_Prod_Gerada) + 1
                                '*****************************************************************************
                                '*****************************************************************************

                                '*****************************************************************************
                                '* Busca o Custo Médio do Produto                                            *
                                '*****************************************************************************
                                Cd_Custo_Consumo = Busca_CustoMedio(Cd_Desenho_Preparacao_Banda, Codigo_Filial)
                                '*****************************************************************************
                                '*****************************************************************************

                                If Not IsNumeric(Cd_Custo_Consumo) Then
                                    Cd_Custo_Consumo = "0"
                                End If

                                '*****************************************************************************
                                '* Inclui Ordem Producao Consumo                                             *
                                '*****************************************************************************
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Consumo Desenho - " & Cd_Desenho_Preparacao_Banda
                                Application.DoEvents()
                                ' Planned (FT) and recorded (APONTADA) columns receive the same
                                ' quantity and total. The total is average cost × quantity, for
                                ' example 4.2 × 6 = 25.2. The two numeric strings are multiplied
                                ' through VB's implicit conversion before CDbl and the dot
                                ' replacement.
                                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (    CD_ENTRADA,                  CD_MATERIAL,                " & _
                                                "CD_ITEM,                 CD_ITEM_PRODUZIDO,  CD_USUARIO,             CD_USUARIOAT,             " & _
                                                "DS_MATERIAL,                                            DS_UNIDADE,                          " & _
                                                "VL_CUSTO_MEDIO,                            NR_QUANTIDADE_FT,                              " & _
                                                "         VL_CUSTO_TOTAL_QUANTIDADE_FT,              NR_QUANTIDADE_APONTADA,                    " & _
                                                "             VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" & _
                                                "VALUES                                     (" & _
                                                Cd_Ordem_Prod_Gerada & ", " & _
                                                Cd_Desenho_Preparacao_Banda & ", " & _
                                                Cd_Item_Consumo & ", " & _
                                                Contador & ", " & _
                                                Codigo_Usuario & ", " & _
                                                Codigo_Usuario & ", '" & _
                                                Texto_Sql_Literal(_Rs.Fields("DS_DESENHO_PREPARACAO_BANDA").Value) & "', '" & _
                                                Texto_Sql_Literal(_Rs.Fields("DS_UNIDADE").Value) & "', " & _
                                                Replace(CDbl(Cd_Custo_Consumo), ",", ".") & ", " & _
                                                Replace(CDbl(NR_QUANTIDADE), ",", ".") & ", " & _
                                                Replace(CDbl(Cd_Custo_Consumo * NR_QUANTIDADE), ",", ".") & ", " & _
                                                Replace(CDbl(NR_QUANTIDADE), ",", ".") & ", " & _
                                                Replace(CDbl(Cd_Custo_Consumo * NR_QUANTIDADE), ",", ".") & ")")
                                '*****************************************************************************
                            End If

                            ' The cushion block follows the same steps as the drawing block, using
                            ' the cushion fields. It can add a second consumption row for the same
                            ' produced item.
                            If IsNumeric(_Rs.Fields("CD_COXIM_PREPARACAO_BANDA").Value) Then
                                Cd_Desenho_Preparacao_Banda = _Rs.Fields("CD_COXIM_PREPARACAO_BANDA").Value
                                NR_QUANTIDADE = CDbl(_Rs.Fields("NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA").Value * _Rs.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO_COXIM_PREPARACAO_BANDA").Value)

                                '*****************************************************************************
                                '* Pesquisa Próximo Código do Item a Gerar ao Produto Consumo                *
                                '*****************************************************************************
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Código Item Consumo - Coxim"
                                Application.DoEvents()

                                ' Counted again after any drawing row, so the cushion row gets the
                                ' following number. For example, 3 rows existing after the drawing
                                ' insert give 4.
                                Cd_Item_Consumo = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Cd_Ordem_Prod_Gerada) + 1
                                '*****************************************************************************
                                '*****************************************************************************

                                '*****************************************************************************
                                '* Busca o Custo Médio do Produto                                            *
                                '*****************************************************************************
                                Cd_Custo_Consumo = Busca_CustoMedio(Cd_Desenho_Preparacao_Banda, Codigo_Filial)
                                '*****************************************************************************
                                '*****************************************************************************

                                If Not IsNumeric(Cd_Custo_Consumo) Then
                                    Cd_Custo_Consumo = "0"
                                End If

                                '*****************************************************************************
                                '* Inclui Ordem Producao Consumo                                             *
                                '*****************************************************************************
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Consuomo Coxim - " & Cd_Desenho_Preparacao_Banda
                                Application.DoEvents()
                                ' Same column layout and value rules as the drawing insert, with
                                ' the cushion code and description.
                                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (    CD_ENTRADA,                  CD_MATERIAL,                " & _
                                                "CD_ITEM,                 CD_ITEM_PRODUZIDO,  CD_USUARIO,             CD_USUARIOAT,             " & _
                                                "DS_MATERIAL,                                          DS_UNIDADE,                          " & _
                                                "VL_CUSTO_MEDIO,                            NR_QUANTIDADE_FT,                              " & _
                                                "         VL_CUSTO_TOTAL_QUANTIDADE_FT,              NR_QUANTIDADE_APONTADA,                    " & _
                                                "             VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" & _
                                                "VALUES                                     (" & _
                                                Cd_Ordem_Prod_Gerada & ", " & _
                                                Cd_Desenho_Preparacao_Banda & ", " & _
                                                Cd_Item_Consumo & ", " & _
                                                Contador & ", " & _
                                                Codigo_Usuario & ", " & _
                                                Codigo_Usuario & ", '" & _
                                                Texto_Sql_Literal(_Rs.Fields("DS_COXIM_PREPARACAO_BANDA").Value) & "', '" & _
                                                Texto_Sql_Literal(_Rs.Fields("DS_UNIDADE").Value) & "', " & _
                                                Replace(CDbl(Cd_Custo_Consumo), ",", ".") & ", " & _
                                                Replace(CDbl(NR_QUANTIDADE), ",", ".") & ", " & _
                                                Replace(CDbl(Cd_Custo_Consumo * NR_QUANTIDADE), ",", ".") & ", " & _
                                                Replace(CDbl(NR_QUANTIDADE), ",", ".") & ", " & _
                                                Replace(CDbl(Cd_Custo_Consumo * NR_QUANTIDADE), ",", ".") & ")")
                                '*****************************************************************************
                            End If

                            ' Advances once per product row, however many consumption rows that
                            ' product produced.
                            Contador += 1

                            _Rs.MoveNext()

                        Loop

                    End If

                    _Rs.Close()
                    _Rs = Nothing

                    ' With the company flag set, only products are produced and the services of
                    ' the order are skipped.
                    If Not X_Gerar_Ordem_Producao_Somente_Produtos Then   '***** CASO O FLAG SEJA ATIVO GERARA APENAS PRODUTOS - X_GERAR_ORDEM_PRODUCAO_SOMENTE_PRODUTOS

                        '*****************************************************************************
                        '* Pesquisa Serviços da Ordem de Serviço                                     *
                        '*****************************************************************************
                        Dim Rs_Itens_Servico As New Recordset
                        With Rs_Itens_Servico
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text

                        ' Each service row becomes a produced item, with CD_SERVICO stored in
                        ' CD_MATERIAL. Contador continues from where the product loop stopped.
                        Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rs_Itens_Servico, Sql)
                        Sql = String.Empty

                        If Rs_Itens_Servico.RecordCount > 0 Then

                            Do While Rs_Itens_Servico.EOF = False

                                ' No CD_ALMOXARIFADO is listed in this insert, so service rows get
                                ' whatever the table default is.
                                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (    CD_ENTRADA,                  CD_MATERIAL,              " & _
                                                "            CD_ITEM,            CD_USUARIO,             CD_USUARIOAT,            DS_MATERIAL,          " & _
                                                "          DS_UNIDADE,                                  NR_QUANTIDADE_PRODUZIDA,     " & _
                                                "                    NR_QUANTIDADE_SOLICITADA,                                    DT_CADASTRO, DT_ATUALIZACAO) " & _
                                                "VALUES                                               (" & Cd_Ordem_Prod_Gerada & ", " & _
                                                              Rs_Itens_Servico.Fields("CD_SERVICO").Value & ", " & _
                                                              Contador & ", " & _
                                                              Codigo_Usuario & ", " & _
                                                              Codigo_Usuario & ", '" & _
                                                              Texto_Sql_Literal(Rs_Itens_Servico.Fields("DS_SERVICO").Value) & "', '" & _
                                                              Texto_Sql_Literal(Rs_Itens_Servico.Fields("DS_UNIDADE").Value) & "', " & _
                                                              Replace(CDbl(Rs_Itens_Servico.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                              Replace(CDbl(Rs_Itens_Servico.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                              "GETDATE(),   GETDATE())")

                                ' The same per-row aggregated-cost prompt as for products, passing
                                ' the service code.
                                If MsgBox("Gerar Custos Agregados?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call GravarCustosAgregadosAutomatico(CInt(Cd_Ordem_Prod_Gerada), CInt(Rs_Itens_Servico.Fields("CD_SERVICO").Value))
                                End If

                                Contador += 1

                                Rs_Itens_Servico.MoveNext()

                            Loop

                        End If

                        Rs_Itens_Servico.Close()
                        Rs_Itens_Servico = Nothing

                    End If

                    '*****************************************************************************
                    '* Grava Consumo - Materia Prima Usada no Produto Produzido                  *
                    '*****************************************************************************

                    '*****************************************************************************
                    '* Consiste se a Empresa Usa Ficha Técnica e Gravar Consumo Automático de    *
                    '* Materia Prima                                                             *
                    '*****************************************************************************
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
                    Application.DoEvents()

                    ' Technical-sheet consumption is generated only when the company's flag is
                    ' true. An empty or non-boolean value makes CBool throw, which sends control
                    ' to the Catch block.
                    If CBool(Busca_Campo_Tabela(GetCurrentMethod.Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = True Then

                        Dim Cd_Produto_Produzido, Qt_Produzir, Cd_Item_Produzido, Qt_Quantidade_Ficha_Tecnica As String

                        Cd_Produto_Produzido = ""
                        Qt_Produzir = ""
                        Cd_Item_Produzido = ""
                        Qt_Quantidade_Ficha_Tecnica = ""

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                        Application.DoEvents()

                        Dim Rs_Produto_Ordem As New Recordset
                        With Rs_Produto_Ordem
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' Re-reads the produced items just inserted in this transaction, products
                        ' and any services alike. Each one is then expanded through its technical
                        ' sheet.
                        Sql = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE " & _
                              "CD_ENTRADA = " & Cd_Ordem_Prod_Gerada
                        Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rs_Produto_Ordem, Sql)
                        Sql = String.Empty

                        If Rs_Produto_Ordem.RecordCount > 0 Then

                            Do While Rs_Produto_Ordem.EOF = False
                                Cd_Produto_Produzido = Rs_Produto_Ordem.Fields("CD_MATERIAL").Value
                                Qt_Produzir = Rs_Produto_Ordem.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                                Cd_Item_Produzido = Rs_Produto_Ordem.Fields("CD_ITEM").Value

                                ' Every row with a numeric material code is checked for a
                                ' technical sheet. A row without a sheet is simply skipped.
                                If IsNumeric(Cd_Produto_Produzido) Then
                                    '*****************************************************************************
                                    '* Pesquisa Se Produto Import.Ordem Produção Possui Ficha Tecnica            *
                                    '*****************************************************************************
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                    Application.DoEvents()

                                    Dim rs_Ficha_Tecnica As New Recordset
                                    With rs_Ficha_Tecnica
                                        .ActiveConnection = CnBanco
                                        .CursorLocation = CursorLocationEnum.adUseClient
                                    End With

                                    Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & Cd_Produto_Produzido
                                    Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rs_Ficha_Tecnica, Sql)
                                    Sql = String.Empty

                                    '*****************************************************************************
                                    '* Produto do Empresarial é de Manufatura                                    *
                                    '*****************************************************************************
                                    Dim Vl_Custo_Medio As String
                                    Dim Cd_Item_Consumo_Ficha_Tecnica As Integer
                                    Dim Cd_Ds_Regra_Tabela As String

                                    If rs_Ficha_Tecnica.RecordCount > 0 Then
                                        rs_Ficha_Tecnica.MoveFirst()

                                        ' Numbering starts after the consumption rows already
                                        ' written, including those from earlier produced items in
                                        ' this loop. It then increases by one for each sheet line.
                                        Cd_Item_Consumo_Ficha_Tecnica = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Cd_Ordem_Prod_Gerada) + 1

                                        Do While rs_Ficha_Tecnica.EOF = False
                                            ' The per-unit quantity defaults to the sheet's
                                            ' NR_QUANTIDADE, or to 1 when that is not numeric. A
                                            ' non-null rule text replaces it with the
                                            ' Get_Regra_Consumo_Sem_Tabela result for the quantity
                                            ' being produced.
                                            Cd_Ds_Regra_Tabela = IIf(IsNumeric(rs_Ficha_Tecnica.Fields("NR_QUANTIDADE").Value), rs_Ficha_Tecnica.Fields("NR_QUANTIDADE").Value, 1)

                                            If Not IsDBNull(rs_Ficha_Tecnica.Fields("DS_REGRA_TABELA").Value) Then
                                                Cd_Ds_Regra_Tabela = Get_Regra_Consumo_Sem_Tabela(rs_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value,
                                                                                              rs_Ficha_Tecnica.Fields("DS_REGRA_TABELA").Value,
                                                                                              Qt_Produzir)
                                            End If


                                            '*****************************************************************************
                                            '* Busca Custo Médio do Produto                                              *
                                            '*****************************************************************************
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & rs_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                            Application.DoEvents()

                                            ' The average cost of the sheet material for this
                                            ' branch; a non-numeric result becomes "0".
                                            Vl_Custo_Medio = Busca_CustoMedio(rs_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial)

                                            If Not IsNumeric(Vl_Custo_Medio) Then
                                                Vl_Custo_Medio = "0"
                                            End If

                                            '*****************************************************************************
                                            '* Inclui Ordem Producao Consumo                                             *
                                            '*****************************************************************************

                                            '*****************************************************************************
                                            Dim Cd_Almoxarifado_OP As String = ""

                                            If X_Usa_Controle_Almoxarifado Then
                                                ' DBNull.ToString gives an empty string, so a sheet
                                                ' line with no warehouse still ends up as NULL in
                                                ' the insert.
                                                Cd_Almoxarifado_OP = rs_Ficha_Tecnica.Fields("CD_ALMOXARIFADO").Value.ToString
                                            End If

                                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & rs_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                            Application.DoEvents()
                                            ' FT quantity is the per-unit amount, and the FT total
                                            ' is the sheet's VL_CUSTO as stored. The recorded
                                            ' quantity is per-unit × quantity to produce, and its
                                            ' total is VL_CUSTO × that amount. For example, 0.5
                                            ' per unit × 4 gives 2, and with VL_CUSTO 10 the total
                                            ' is 20.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (    CD_ENTRADA,                  CD_MATERIAL,                " & _
                                                            "                       CD_ITEM,         CD_ITEM_PRODUZIDO,         CD_USUARIO,             " & _
                                                            "CD_USUARIOAT,             DS_MATERIAL,                                          " & _
                                                            "DS_UNIDADE,                          VL_CUSTO_MEDIO,                                  " & _
                                                            "NR_QUANTIDADE_FT,                                  VL_CUSTO_TOTAL_QUANTIDADE_FT,           " & _
                                                            "                    NR_QUANTIDADE_APONTADA,                                                     " & _
                                                            "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, CD_ALMOXARIFADO ) VALUES                                     (" & _
                                                                 Cd_Ordem_Prod_Gerada & ", " & _
                                                                rs_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " & _
                                                                Cd_Item_Consumo_Ficha_Tecnica & ", " & _
                                                                Cd_Item_Produzido & ", " & _
                                                                Codigo_Usuario & ", " & _
                                                                Codigo_Usuario & ", '" & _
                                                                Texto_Sql_Literal(rs_Ficha_Tecnica.Fields("DS_MATERIAL_FICHA_TECNICA").Value) & "', '" & _
                                                                Texto_Sql_Literal(rs_Ficha_Tecnica.Fields("DS_UNIDADE").Value) & "', " & _
                                                                Replace(CDbl(Vl_Custo_Medio), ",", ".") & ", " & _
                                                                Replace(CDbl(Cd_Ds_Regra_Tabela), ",", ".") & ", " & _
                                                                Replace(CDbl(rs_Ficha_Tecnica.Fields("VL_CUSTO").Value), ",", ".") & ", " & _
                                                                Replace(CDbl(Cd_Ds_Regra_Tabela) * CDbl(Qt_Produzir), ",", ".") & ", " & _
                                                                Replace(CDbl(rs_Ficha_Tecnica.Fields("VL_CUSTO").Value * (CDbl(Cd_Ds_Regra_Tabela) * CDbl(Qt_Produzir))), ",", ".") & " , " & _
                                                            IIf(Trim(Cd_Almoxarifado_OP) = "", "NULL", rs_Ficha_Tecnica.Fields("CD_ALMOXARIFADO").Value) & ")")


                                            '*****************************************************************************
                                            Cd_Item_Consumo_Ficha_Tecnica += 1
                                            ' Moves to the next sheet line, whose item number has
                                            ' just been raised by one.
                                            rs_Ficha_Tecnica.MoveNext()
                                        Loop

                                    End If

                                    rs_Ficha_Tecnica.Close()
                                    rs_Ficha_Tecnica = Nothing
                                    '*****************************************************************************

                                End If

                                Rs_Produto_Ordem.MoveNext()
                            Loop
                        Else
                            ' With no produced items, the working values are only cleared; no
                            ' consumption rows are written.
                            Cd_Produto_Produzido = ""
                            Qt_Produzir = ""
                            Cd_Item_Produzido = ""
                        End If

                        Rs_Produto_Ordem.Close()
                        Rs_Produto_Ordem = Nothing

                        ' This is only a warning. The order is still committed even when no
                        ' consumption row exists for it.
                        If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Cd_Ordem_Prod_Gerada) <= 0 Then
                            MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        End If

                        '*****************************************************************************
                        '*****************************************************************************

                    End If

                End If

            Else
                '*****************************************************************************
                '* Gera Ordem de Produção Baseada nos Itens (Serviços) da Ordem de           *
                '* Serviço                                                                   *
                '*****************************************************************************
                Dim Contador_OP_Gerada As Long = 1

                ' Services-only path: used when the service quantity is above 1. One header is
                ' written, each service becomes a produced item, and the final message lists the
                ' order number.
                Msg_Final = "Ordens de Produção Geradas Com Sucesso!" & vbNewLine

                '*****************************************************************************
                '* Inclui Ordem Produção                                             *
                '*****************************************************************************
                frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
                Application.DoEvents()

                ' Same header as the full path, except that CD_OBRA is not written.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (    CD_USUARIO,             CD_USUARIOAT,           CD_EMPRESA,             CD_FILIAL, " & _
                                "        CD_STATUS, CD_CLIENTE,                  " & _
                                "CD_ORDEM_SERVICO,         DS_OBS,                                                                                " & _
                                "                                    DT_ENTREGA,                                                                          " & _
                                "DT_ENTRADA,                                                                          DT_CADASTRO, DT_ATUALIZACAO) " & _
                                "VALUES                             (" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", 1,     " & _
                                                                          CLng(txt_Cliente.Text) & ", " & _
                                                                          lbl_Cod.Text & ", '" & _
                                                                          IIf(Trim(txt_OBS.Text) = "", "", Replace(txt_OBS.Text, "'", "''") & " ") & _
                                                                          "IMPORTADO ORDEM DE SERVICO NR. " & _
                                                                          lbl_Cod.Text & "', " & _
                                                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), " & _
                                                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "',102), " & _
                                                                          "GETDATE(),   GETDATE())")


                ' As on the other path, a non-numeric key skips the item inserts, but the header
                ' still commits and the message is still shown.
                Cd_Ordem_Prod_Gerada = Busca_Identity("TBL_ORDEM_PRODUCAO")

                If IsNumeric(Cd_Ordem_Prod_Gerada) Then


                    Msg_Final &= "Ordem de Produção Nr.: " & Cd_Ordem_Prod_Gerada & vbNewLine

                    '*****************************************************************************
                    '* Pesquisa Produto Servico à Produzir                                       *
                    '*****************************************************************************
                    Dim Rs_ItemProduzido As New Recordset
                    With Rs_ItemProduzido
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Sql = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text
                    Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rs_ItemProduzido, Sql)
                    Sql = String.Empty

                    If Rs_ItemProduzido.RecordCount > 0 Then
                        Do While Rs_ItemProduzido.EOF = False
                            ' The quantity is sent as its own text with the comma swapped for a
                            ' dot, without CDbl. A null quantity gives an empty value and the
                            ' INSERT fails, which sends control to the Catch block.
                            Dim NR_QUANTIDADE As String = Replace(Rs_ItemProduzido.Fields("NR_QUANTIDADE").Value.ToString, ",", ".")
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (    CD_ENTRADA,                  CD_MATERIAL,              " & _
                                            "                    CD_ITEM,            CD_USUARIO,             CD_USUARIOAT,            DS_MATERIAL,          " & _
                                            "          DS_UNIDADE,                                  NR_QUANTIDADE_PRODUZIDA,   NR_QUANTIDADE_SOLICITADA, DT_CADASTRO, DT_ATUALIZACAO) " & _
                                            "VALUES                                               (" & Cd_Ordem_Prod_Gerada & ", " & _
                                                                                                Rs_ItemProduzido.Fields("CD_SERVICO").Value & ", " & _
                                                                                                Contador_OP_Gerada & ", " & _
                                                                                                Codigo_Usuario & ", " & _
                                                                                                Codigo_Usuario & ", '" & _
                                                                                                Texto_Sql_Literal(Rs_ItemProduzido.Fields("DS_SERVICO").Value) & "', '" & _
                                                                                                Texto_Sql_Literal(Rs_ItemProduzido.Fields("DS_UNIDADE").Value) & "', " & _
                                                                                                NR_QUANTIDADE & ", " & _
                                                                                                NR_QUANTIDADE & ",     " & _
                                            "GETDATE(),  GETDATE())")
                            ' Items are numbered 1, 2, 3… in the order the services view returns
                            ' them.
                            Contador_OP_Gerada += 1
                            Rs_ItemProduzido.MoveNext()
                        Loop
                    End If

                    Rs_ItemProduzido.Close()
                    Rs_ItemProduzido = Nothing

                End If
            End If

            ' Commits every row written above. If that reports failure, the method stops before
            ' any success message.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            Call Loading_Fim(False)

            ' Repeats the branch test from before the inserts, so the message matches the path
            ' that ran.
            If CDbl(Qt_Materiais_Servico_OS) <= 1 Then
                MsgBox("Ordem de Produção Gerado com Sucesso." & vbNewLine & _
                       "Código da Ordem de Produção: " & Cd_Ordem_Prod_Gerada, vbInformation + vbOKOnly, My.Application.Info.Title)
                ' The new order code is handed over through Codigo_Pesquisado and frm_Nome.
                ' Disposing the production-order form's default instance makes the next reference
                ' create a fresh one, which then opens on that code.
                Codigo_Pesquisado = Cd_Ordem_Prod_Gerada
                Cd_Ordem_Prod_Gerada = String.Empty

                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    If Not frm_Ordem_Producao.IsDisposed Then
                        frm_Ordem_Producao.Dispose()
                    End If
                    CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 3)
                End If
            Else
                ' On the services-only path, the collected message is shown and no form is opened.
                MsgBox(Msg_Final, vbInformation + vbOKOnly, My.Application.Info.Title)
                Cd_Ordem_Prod_Gerada = String.Empty
            End If

            '*****************************************************************************
            '*****************************************************************************

        Catch Ex As Exception
            ' The rollback gets its own Try, so a failure while cancelling cannot hide the
            ' original exception passed to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch
                'Silencia
            End Try

            Call Trata_Erros(Ex.Message & vbNewLine & _
                              "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a value for use inside a quoted SQL literal. Nothing or DBNull becomes an empty
    ''' string. Otherwise single quotes are doubled, for example tubo 1/2' becomes tubo 1/2''.
    ''' </summary>
    Private Function Texto_Sql_Literal(ByVal Valor As Object) As String
        If Valor Is Nothing OrElse IsDBNull(Valor) Then
            Return ""
        End If
        Return Valor.ToString().Replace("'", "''")
    End Function

#End Region

#End Region

End Class
