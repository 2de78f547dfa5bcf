' Shows and maintains one consumed-material row of a production order, keyed by the order code on
' frm_Ordem_Producao, the consumed item number and the produced item number. Localizar reads that
' row from a view into the form, then copies header values from the order form and refreshes the
' item count, which in turn reformats the quantity and cost fields. That formatting uses the
' decimal-place counts loaded by Carrega_Configuracoes_Filial, so those counts should be loaded
' before a record is shown. Atualiza_Item renumbers the stored consumed items, and the three
' configuration loaders fill shared company, branch and user settings read elsewhere in the form.
Partial Public Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when Codigo_Pesquisado holds a selected item number, and any failure, such as
    ''' non-numeric text in lbl_Cod or ed_Item_Producao breaking CLng, is caught and passed to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Localizar()
        'Exibe os valores da Requisicao selecionada.
        Dim Sql As String
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            'Força o Type_Cast na tela selecionada.
            Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            'Carrega a ordem de Producao do Item de Produzidos.
            'Carrega os produtos Consumidos.
            Sql = ""
            With TbOrdemProducao_Consumo
                ' State 1 is ADO's open state; the recordset is closed first because ADO will not
                ' open a recordset that is already open.
                If .State = 1 Then
                    .Close()
                End If
                ' All three keys must match, so for order 15, item 3 and produced item 2 the
                ' filter reads CD_ENTRADA = 15 AND CD_ITEM = 3 AND CD_ITEM_PRODUZIDO = 2, and at
                ' most the rows for that one consumed item come back.
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS WHERE (CD_ENTRADA = " & CLng(frm_Ordem_Producao.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ") AND (CD_ITEM_PRODUZIDO = " & CLng(ed_Item_Producao.Text) & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The search code is cleared as soon as the query runs, even if nothing is found,
                ' so a repeated call without a new selection stops at the zero check above.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty
                'Se Não encontrar nenhum Registro ele para.
                If .RecordCount <= 0 Then
                    'Nenhum Registro Localizado.
                    Controla_Botoes(4)
                    ' The loading indicator started above is closed on this path before leaving.
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
                '----------------------------------cabecalho
                If Not IsNumeric(.Fields("CD_ID").Value) = False Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If Not IsNumeric(.Fields("CD_MATERIAL").Value) = False Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If

                If Not IsNumeric(.Fields("CD_ITEM").Value) = False Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If Not IsNumeric(.Fields("CD_LOTE").Value) = False Then
                    txt_Lote.Text = .Fields("CD_LOTE").Value
                End If

                If Not IsNumeric(.Fields("CD_ALMOXARIFADO").Value) = False Then
                    txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                End If

                If Not IsNumeric(.Fields("CD_ITEM_PRODUZIDO").Value) = False Then
                    ed_Item_Producao.Text = .Fields("CD_ITEM_PRODUZIDO").Value
                End If

                If Not IsNumeric(.Fields("NR_QUANTIDADE").Value) = False Then
                    txt_NrQuantidade_Apontada.Text = .Fields("NR_QUANTIDADE").Value
                End If

                If Not IsNumeric(.Fields("VL_CUSTO_UNITARIO").Value) = False Then
                    ed_VlCusto_Medio.Text = .Fields("VL_CUSTO_UNITARIO").Value
                End If

                ' Text columns are copied only when not DBNull, so a null observation keeps the
                ' previous text rather than clearing it.
                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                ' Dates are copied only when IsDate accepts the value, so a null date leaves the
                ' label unchanged.
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                'Atualiza relacionamentos nos Rodapés
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                'Usuário Cadastrante.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) = True Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                'Usuário Atualizador
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) = True Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) = True Then
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_LOTE").Value) = True Then
                    lbl_Lote.Text = .Fields("DS_LOTE").Value
                End If

                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) = True Then
                    lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                End If
            End With

            ' The header must be filled first, because Carrega_Totais_Itens converts
            ' ed_Entrada.Text, which Carrega_Dados_Cabecalho copies from the order form.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The message carries the method name so the handler can report where the failure
            ' happened.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 comes from the New button and may first offer to save pending edits; Comando 2
    ''' closes the consumption recordset; every accepted call ends by normalising the numeric fields
    ''' and switching the buttons to mode 1.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        'Novo registro.
        Try
            ' An order whose status text is 2 blocks any new entry; non-numeric status text makes
            ' CDbl throw, which is caught below.
            If CDbl(frm_Ordem_Producao.ed_Status.Text) = 2 Then
                Exit Sub
            End If

            'Habilita os campos do Nota
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            'Novo:
            If Comando = 0 Then
                ' A disabled New button means the request is ignored.
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' This parses as Not (btn_Editar.Enabled = True), so the save prompt appears only
                ' while the Edit button is disabled.
                If Not btn_Editar.Enabled = True Then
                    'Salva.
                    If MsgBox("Salvar Registro?", vbQuestion Or vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                'Fecha Cursores.
                If TbOrdemProducao_Consumo.State = 1 Then TbOrdemProducao_Consumo.Close()
            End If
            'Força o Type_Cast na tela selecionada.
            Procedures.Type_Cast(Me)
            ' Only blank or non-numeric quantity and cost are reset to zero here; numeric values
            ' already in the fields are just reformatted.
            Formata_Campos(False)
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the order code, customer, entry date and user straight from the open order form's
    ''' controls, with no conversion or validation.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        'Carrega dados Padrões para todas as transações.
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Ordem_Producao.lbl_Cod.Text
            lbl_Cliente.Text = frm_Ordem_Producao.lbl_Cliente.Text

            ed_DtEmissao.Text = frm_Ordem_Producao.txt_DtEntrada.Text
            ed_Usuario.Text = frm_Ordem_Producao.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the count of consumed items for the whole order entry, across every produced item,
    ''' then reloads the grid and reformats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        'Carrega o total dos Itens.
        Dim Sql As String
        Try
            'Calculando a quantidade de Itens no grid.
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            'Carregando o Recordset dos Itens.
            If TbOrdemProducao_Total.Source = "" Then
                With TbOrdemProducao_Total
                    If .State = 1 Then
                        .Close()
                    End If
                    Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdemProducao_Total, Sql)
                    Sql = String.Empty
                End With

            End If
            ' Requery reruns the stored statement so the count reflects rows added or removed
            ' since the last call.
            TbOrdemProducao_Total.Requery()

            Carrega_Grid_Itens()

            Formata_Campos(False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Quantity and unit cost are rounded to the branch's decimal-place counts, which
    ''' Carrega_Configuracoes_Filial loads.
    ''' </summary>
    Private Sub Formata_Campos(X_Calcula_Total As Boolean)
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text is replaced by 0 first so the CDbl calls below cannot throw.
            If Not IsNumeric(txt_NrQuantidade_Apontada.Text) Then
                txt_NrQuantidade_Apontada.Text = 0
            End If

            If Not IsNumeric(ed_VlCusto_Medio.Text) Then
                ed_VlCusto_Medio.Text = 0
            End If
            '----------------------------------------------------
            'FORMATA OS CUSTOS
            '----------------------------------------------------
            Select Case Numero_Casas_Decimais_Quantidade
                ' Each case maps a decimal-place count from 0 to 7 to a pattern with grouping and
                ' that many fixed decimals; a count outside that range leaves the text as typed.
                Case 0
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#0")
                Case 1
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,##0.00")
                Case 3
                    ' With three decimals, 1234.5 becomes 1,234.500, using the separators of the
                    ' current culture.
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#######0.0000000")
            End Select

            ' Unit cost follows the same scheme with its own count; with 2 decimals, 7.456 becomes
            ' 7.46.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#0")
                Case 1
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,#0.0")
                Case 2
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,##0.00")
                Case 3
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,###0.000")
                Case 4
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,####0.0000")
                Case 5
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,#####0.00000")
                Case 6
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,######0.000000")
                Case 7
                    ed_VlCusto_Medio.Text = Format(CDbl(ed_VlCusto_Medio.Text), "#,#######0.0000000")
            End Select
            '----------------------------------------------------
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
    End Sub
    ''' <summary>
    ''' Renumbers the consumed items of the current order entry and produced item to 1, 2, 3 and so
    ''' on, in their current CD_ITEM order, so stored numbers 1, 4 and 7 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        'Atualiza os itens do Grid na tabela do Banco de Dados.
        Try
            Dim TbItens As ADODB.Recordset
            Dim Sql As String

            TbItens = New ADODB.Recordset
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a static snapshot with a reliable RecordCount, and
                ' the UPDATEs below change the table without disturbing the rows being walked.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM_PRODUZIDO = " & CLng(ed_Item_Producao.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, Sql)

                Sql = String.Empty
                'Verificando as Linhas a Serem gravada.
                If .RecordCount > 0 Then
                    Dim X As Integer = 1
                    'Passando por todos os elementos do Grid para Atualizar
                    .MoveFirst()
                    Do While Not .EOF
                        ' Each row is matched by the old CD_ITEM value read from the snapshot and
                        ' given the running number X.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS SET CD_ITEM = " & CInt(X) & " WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ") AND (CD_ITEM_PRODUZIDO = " & CLng(ed_Item_Producao.Text) & ")")
                        X = X + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbItens = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens_Produzido()
    End Sub
    Private Sub Alinha_Header()
    End Sub
    ''' <summary>
    ''' Turns the company's lot-control and storage-location-control flags into the 1/0 values kept
    ''' in Usa_Controle_por_Lote and Usa_Controle_por_Almoxarifado.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        'Carrega as Configurações da Empresa para atender a Requisição.
        Try
            Dim RsConfig As ADODB.Recordset
            Dim Sql As String

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            RsConfig = New ADODB.Recordset
            With RsConfig
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = ""
                Sql = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE " & "CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConfig, Sql)
                Sql = String.Empty

                ' No row check is made here, so a missing company row makes the field read throw;
                ' the handler catches it and both flags keep their earlier values.
                If .Fields("X_USA_CONTROLE_LOTES").Value = True Then Usa_Controle_por_Lote = 1 Else Usa_Controle_por_Lote = 0
                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then Usa_Controle_por_Almoxarifado = 1 Else Usa_Controle_por_Almoxarifado = 0

                .Close()
            End With
            RsConfig = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the decimal-place counts and the default storage location for the branch typed on the
    ''' order form within the current company.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        'Carrega as Configurações da Filial para atender a Requisição.
        Try
            Dim RsConfig As ADODB.Recordset
            Dim Sql As String

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            RsConfig = New ADODB.Recordset
            With RsConfig
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = ""
                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " & _
                        "WHERE CD_FILIAL = " & CLng(frm_Ordem_Producao.ed_Filial.Text) & " AND " & _
                        "CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConfig, Sql)
                Sql = String.Empty

                ' The defaults of 2 and 2 apply only when no branch row exists; a row with null
                ' counts leaves the earlier values in place.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                'Verificando se usa controle de Almoxarifado a nível de Itens.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) = True Then
                    Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                    Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                End If
                .Close()
            End With
            RsConfig = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads whether the current user may type a storage location, and writes its progress to the
    ''' main form's status bar.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        'Carrega as Configurações do Usuário para atender a Requisição.
        Try
            Dim RsConfig As ADODB.Recordset
            Dim Sql As String

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            RsConfig = New ADODB.Recordset
            With RsConfig
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = ""
                Sql = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConfig, Sql)
                Sql = String.Empty

                ' With no matching user row, X_Permitir_Usuario_Almoxarifado keeps its earlier
                ' value.
                If .RecordCount > 0 Then
                    X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
                End If
                .Close()
            End With
            RsConfig = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
