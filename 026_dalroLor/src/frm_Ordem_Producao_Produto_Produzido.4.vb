' Fills and refreshes a form for the items produced on one production-order entry. It copies
' header data from the open frm_Ordem_Producao, loads company, branch and user settings from the
' database into shared variables, lists the entry's produced items in dgv_Detalhamento, counts
' them, formats the numeric text boxes and renumbers item codes. Carrega_Totais_Itens drives the
' refresh by requerying the count, then calling Carrega_Grid_Itens and Formata_Campos.
' Formata_Campos uses the decimal-place counts that Carrega_Configuracoes_Filial sets. Every query
' is keyed on ed_Entrada, which Carrega_Dados_Cabecalho fills. Each method shows progress in a
' status label and passes any exception, with its own method name, to Trata_Erros.
Imports ADODB

Partial Public Class frm_Ordem_Producao_Produto_Produzido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the entry code, client, issue date and user from frm_Ordem_Producao. The ed_Entrada
    ''' value written here is the key that every query in this class filters on, so it must be set
    ''' before them.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            ' DoEvents lets the status label repaint before the work that follows holds the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
            Me.ed_Entrada.Text = frm_Ordem_Producao.lbl_Cod.Text
            Me.lbl_Cliente.Text = frm_Ordem_Producao.lbl_Cliente.Text
            Me.ed_DtEmissao.Text = frm_Ordem_Producao.txt_DtEntrada.Text
            Me.ed_Usuario.Text = frm_Ordem_Producao.lbl_Usuario.Text
            st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shows in ed_TotalQuantidade the number of produced rows for the entry, then reloads the grid
    ''' and reformats the fields. COUNT(*) counts rows, so three item rows give 3 whatever their
    ''' quantities are.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            System.Windows.Forms.Application.DoEvents()

            ' The recordset is opened only while its Source is still empty. Later calls reuse the
            ' stored SQL and just Requery. Because that SQL holds the entry number read at first
            ' open, a later change to ed_Entrada does not change what is counted.
            If TbOrdemProducao_Total.Source = "" Then
                Dim Sql_ As String
                With TbOrdemProducao_Total
                    ' State 1 is adStateOpen. Closing first lets Abrir_RecordSet reopen the
                    ' recordset with the new SQL.
                    If .State = 1 Then .Close()
                End With
                ' Val always yields a number for the SQL. "12A" gives 12 and an empty box gives 0.
                Sql_ = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrdemProducao_Total, Sql_)
                Sql_ = String.Empty
            End If

            With TbOrdemProducao_Total
                ' Requery runs the stored query again, so rows inserted or deleted since the last
                ' call are counted. The aggregate returns one row even for an entry with no items,
                ' so the field reads 0 rather than hitting EOF.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE_PRODUZIDA").Value

            End With

            Call Carrega_Grid_Itens()
            Call Formata_Campos()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Non-numeric text is first replaced with 0 so that the CDbl calls below cannot fail on it.
    ''' Each box is then rounded to the branch's decimal count. Only counts 0 to 7 are handled; any
    ''' other value leaves the text as it was. With 3 decimals, 1234.5 becomes "1,234.500" under the
    ''' "#,###0.000" pattern, with separators taken from the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.txt_NrQuantidade_Produzida.Text) = False Then
                txt_NrQuantidade_Produzida.Text = 0
            End If

            If IsNumeric(Me.txt_NrQuantidade_Solicidada.Text) = False Then
                txt_NrQuantidade_Solicidada.Text = 0
            End If

            If IsNumeric(Me.ed_VlCusto.Text) = False Then
                ed_VlCusto.Text = 0
            End If

            If IsNumeric(Me.ed_VlCusto_Unitario.Text) = False Then
                ed_VlCusto_Unitario.Text = 0
            End If


            If IsNumeric(Me.ed_TotalQuantidade.Text) = False Then
                ed_TotalQuantidade.Text = 0
            End If

            If IsNumeric(Me.ed_TotalVl_Produtos.Text) = False Then
                ed_TotalVl_Produtos.Text = 0
            End If

            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#0")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#0")

                Case 1
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,#0.0")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,#0.0")

                Case 2
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,##0.00")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,##0.00")

                Case 3
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,###0.000")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,###0.000")

                Case 4
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,####0.0000")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,####0.0000")

                Case 5
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,#####0.00000")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,#####0.00000")

                Case 6
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,######0.000000")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,######0.000000")

                Case 7
                    txt_NrQuantidade_Produzida.Text = Format(CDbl(txt_NrQuantidade_Produzida.Text), "#,#######0.0000000")
                    txt_NrQuantidade_Solicidada.Text = Format(CDbl(txt_NrQuantidade_Solicidada.Text), "#,#######0.0000000")

            End Select


            ' The unit cost uses the unit-value decimal count, not the quantity count.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#0")
                Case 1
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,#0.0")
                Case 2
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,##0.00")
                Case 3
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,###0.000")
                Case 4
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,####0.0000")
                Case 5
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,#####0.00000")
                Case 6
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,######0.000000")
                Case 7
                    ed_VlCusto_Unitario.Text = Format(CDbl(ed_VlCusto_Unitario.Text), "#,#######0.0000000")
            End Select

            ' The total cost box is rounded with the unit-value decimal count too, so it shows the
            ' same precision as the unit cost.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#0")
                Case 1
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,#0.0")
                Case 2
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,##0.00")
                Case 3
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,###0.000")
                Case 4
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,####0.0000")
                Case 5
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,#####0.00000")
                Case 6
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,######0.000000")
                Case 7
                    ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,#######0.0000000")
            End Select


            ' "Standard" is the Visual Basic named format with group separators and two decimals.
            ' It ignores the configured decimal counts.
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Runs the item query through Set_Data_Pesquisa into a new DataSet and binds it to the grid
    ''' through a BindingSource. It then reselects the row named by ed_Item, counting from 1. With 5
    ''' rows, ed_Item "3" selects row index 2 and "7" is clamped to the last row, index 4.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Ds As New DataSet
            Dim bs As New BindingSource
            Dim Sql_ As String

            Sql_ = "SELECT " &
                   "CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE_PRODUZIDA, VL_TOTAL_CUSTO_CONSUMO " &
                   "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                   "WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            ' Loading_Inicia and Loading_Fim bracket the query and binding. An exception goes to
            ' the Catch and skips Loading_Fim.
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Sql_, Ds, "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", 0)

            bs.DataSource = Ds
            ' The table name must match the name passed to Set_Data_Pesquisa, or the lookup finds
            ' no table.
            bs.DataMember = Ds.Tables("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO").TableName
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If dgv_Detalhamento.RowCount > 0 Then
                    ' Clearing first leaves the chosen row as the only one highlighted after
                    ' binding.
                    dgv_Detalhamento.ClearSelection()
                    If IsNumeric(ed_Item.Text) = True Then
                        ' ed_Item has passed IsNumeric, so its text is compared to the row count
                        ' as a number.
                        If ed_Item.Text > (dgv_Detalhamento.RowCount) Then
                            dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                        Else
                            dgv_Detalhamento.Rows((ed_Item.Text - 1)).Selected = True
                        End If
                    End If
                End If
            End If

            Call Loading_Fim(False)

            Sql_ = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the entry's CD_ITEM values consecutively from 1, in their current order. It also
    ''' rewrites the matching CD_ITEM_PRODUZIDO in the consumption table so consumption rows follow
    ''' their item. Items 1, 3 and 4 become 1, 2 and 3, and item 3's consumption rows move to 2.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            st_Status.Text = "Aguarde... Pesquisando Itens Produzido"
            System.Windows.Forms.Application.DoEvents()

            Dim Tb_Itens_Produzidos As New ADODB.Recordset
            Dim Sql_ As String = ""

            With Tb_Itens_Produzidos
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps the fetched values. .Fields("CD_ITEM") therefore
                ' still returns each row's old code after the UPDATE statements have changed the
                ' table.
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            ' Ascending order matters when codes are distinct. The k-th row's old code is at least
            ' k, and every row not yet processed has a larger code. So each UPDATE's WHERE clause
            ' matches only the intended row and never one already renumbered.
            Sql_ = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                            "WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Itens_Produzidos, Sql_)
            Sql_ = String.Empty

            If Tb_Itens_Produzidos.RecordCount > 0 Then
                Dim Contador As Integer = 1
                With Tb_Itens_Produzidos
                    .MoveFirst()
                    Do While .EOF = False
                        st_Status.Text = "Aguarde... Atualizando Código do Item Produzido"
                        System.Windows.Forms.Application.DoEvents()
                        ' The item row and its consumption rows are updated as two separate
                        ' statements on the shared connection, one pair per row.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET CD_ITEM = " & Contador & " WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        st_Status.Text = "Aguarde... Atualizando Código do Item Produzido/Consumo"
                        System.Windows.Forms.Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_CONSUMO SET CD_ITEM_PRODUZIDO = " & Contador & " WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM_PRODUZIDO = " & .Fields("CD_ITEM").Value & ")")
                        Contador += 1
                        .MoveNext()
                    Loop
                End With
            End If

            Tb_Itens_Produzidos.Close()
            Tb_Itens_Produzidos = Nothing
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets header alignment by column position, so columns 0 to 4 must already exist. Turning off
    ''' AutoGenerateColumns makes later bindings in Carrega_Grid_Itens fill the existing columns
    ''' without adding new ones.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Reads company flags for Codigo_Empresa into the shared variables
    ''' Usa_Controle_por_Almoxarifado (1 or 0) and NumerotipoEmpresa. Fields are read with no
    ''' RecordCount check, so a missing company row sends control to the Catch.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            System.Windows.Forms.Application.DoEvents()
            Dim Tb_Empresas As New Recordset
            Dim Sql_ As String = ""

            With Tb_Empresas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql_ = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, NR_TIPO_EMPRESA " &
                             "FROM DBO.TBL_EMPRESAS " &
                             "WHERE CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Empresas, Sql_)
            Sql_ = String.Empty

            With Tb_Empresas
                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                NumerotipoEmpresa = .Fields("NR_TIPO_EMPRESA").Value
                .Close()

            End With
            Tb_Empresas = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads settings for the branch in frm_Ordem_Producao.ed_Filial within Codigo_Empresa. These
    ''' are the decimal-place counts that Formata_Campos and the grid columns use, plus the default
    ''' warehouse.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            Dim Tb_Empresas As New Recordset
            Dim Sql_ As String = ""

            With Tb_Empresas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql_ = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                   "X_USA_CONTROLE_ENTREGA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO " &
                   "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                   "WHERE CD_FILIAL = " & Val(frm_Ordem_Producao.ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Empresas, Sql_)
            Sql_ = String.Empty
            With Tb_Empresas
                If .RecordCount > 0 Then
                    ' Each decimal count is replaced only when the stored value is numeric;
                    ' otherwise the earlier value stays. Only when no branch row is found are both
                    ' counts forced to 2.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                ' The grid uses .NET "n" formats, so 3 decimals gives "n3" and 1234.5 shows as
                ' 1,234.500. A count of 0 leaves the column's existing format unchanged. These
                ' columns are looked up by name, so they must already exist in the grid.
                If Numero_Casas_Decimais_Quantidade > 0 Then dgv_Detalhamento.Columns("NR_QUANTIDADE_PRODUZIDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then dgv_Detalhamento.Columns("VL_TOTAL_CUSTO_CONSUMO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                ' The default warehouse code and description are taken only when a row exists and
                ' the code is numeric.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) = True Then
                    Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                    Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                End If

                .Close()
            End With
            Tb_Empresas = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads permissions for Codigo_Usuario and stores X_Permitir_Usuario_Almoxarifado. Progress is
    ''' written to frm_Principal's status label, not this form's.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            System.Windows.Forms.Application.DoEvents()

            Dim Tb_Usuarios As New Recordset
            Dim Sql_ As String = ""

            With Tb_Usuarios
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql_ = "SELECT " &
                   "X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO, X_VISUALIZA_CUSTOS_PRODUCAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Usuarios, Sql_)
            Sql_ = String.Empty
            With Tb_Usuarios
                If .RecordCount > 0 Then
                    X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
                    ' When the user may not see production costs, both value panels and the grid's
                    ' cost column are hidden. This method only hides and never shows them again,
                    ' and nothing is hidden if the user row is missing.
                    If Not .Fields("X_VISUALIZA_CUSTOS_PRODUCAO").Value Then
                        pnlValores.Visible = False
                        pnlValorProdutos.Visible = False
                        dgv_Detalhamento.Columns("VL_TOTAL_CUSTO_CONSUMO").Visible = False
                    End If
                End If
                .Close()
            End With
            Tb_Usuarios = Nothing
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
