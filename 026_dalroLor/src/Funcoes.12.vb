' Looks up a product's promotional price, an entity's tax configuration and a product's ICMS
' reduction percentage, reading database views through the shared connection CnBanco and the
' module's query helpers. Get_Produto_Promocao searches promotions by the product's subgroup first
' and by the product itself only when the subgroup has none. In each search it prefers rows for
' the given payment form and falls back to rows with no payment form.
' Get_Configuracao_Impostos_Entidade likewise tries an entity-plus-product row before an
' entity-plus-subgroup row. Validar_Reducao may retry with linked identification codes. Each step
' writes to frm_Principal's status bar and calls DoEvents so the text repaints before the blocking
' query.
Imports ADODB


Partial Public Module Funcoes

    ''' <summary>
    ''' Returns the unit price left in txt_Unitario, which it may overwrite with the promotional
    ''' value, and reports the result through the ByRef arguments. X_Mostrar_Mensagem controls two
    ''' things: whether the promotional price is written to the control, and whether the user is
    ''' shown the message and asked to accept it. X_Campo_Adicional writes the price regardless and,
    ''' in silent mode, turns Ds_Mensagem into the promotion's end date.
    ''' </summary>
    Public Function Get_Produto_Promocao(ByVal Formulario As System.Windows.Forms.Form, ByVal X_Campo_Adicional As Boolean,
                                         ByVal Cod_Produto As String, ByVal Cod_FrPagamento As String,
                                         ByVal Dt_Promocao As String, ByVal txt_Unitario As System.Windows.Forms.Control,
                                         ByRef X_Produto_Promocao As Boolean, ByRef Ds_Mensagem As String,
                                         ByRef Pr_Desconto_Maximo As String, ByVal X_Mostrar_Mensagem As Boolean,
                                         Optional ByRef Promocao As Promocao = Nothing) As String
        Dim rs As New ADODB.Recordset
        Try
            Dim Unitario_Temp As String
            Dim Cod_Promocao As String = ""
            Dim Dt_Fim_Promocao As String = ""
            Dim Dt_Inicio_Promocao As String = ""
            Dim Cod_SubGrupo_Produto As String
            Dim Dt_Inicio_A_Iterar As Date
            Dim Dt_Fim_A_Iterar As Date
            ' Promocao and the other outputs are reset first, so every early exit leaves them at
            ' "no promotion" values.
            Promocao = Nothing

            'Inicializando variáveis
            X_Produto_Promocao = False
            Pr_Desconto_Maximo = "0"
            Ds_Mensagem = ""
            ' A non-numeric price becomes "0", so the value returned on every path is numeric
            ' text.
            If Not IsNumeric(txt_Unitario.Text) Then
                txt_Unitario.Text = 0
            End If
            'Checando dados
            If Not IsDate(Dt_Promocao) Then
                ' Invalid input returns the current price without querying, with the outputs left
                ' at their reset values.
                Get_Produto_Promocao = txt_Unitario.Text
                Exit Function
            End If
            If Not IsNumeric(Cod_Produto) Then
                Get_Produto_Promocao = txt_Unitario.Text
                Exit Function
            End If
            If Not IsNumeric(Cod_FrPagamento) Then
                Get_Produto_Promocao = txt_Unitario.Text
                Exit Function
            End If

            'Salva o valor original no texto caso o usurário não deseje usar o preço promocional
            Unitario_Temp = txt_Unitario.Text

            'Procurando a data inicial e final e cód promocao
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo do Produto."
            System.Windows.Forms.Application.DoEvents()

            ' The subgroup code is concatenated unquoted into the first query's WHERE clause.
            Cod_SubGrupo_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")
            Dt_Inicio_A_Iterar = CType(Dt_Promocao, DateTime)
            Dt_Inicio_A_Iterar = Convert.ToDateTime("01/" & Dt_Inicio_A_Iterar.ToString("MM/yyyy"))
            Dt_Fim_A_Iterar = Dt_Inicio_A_Iterar.AddMonths(1).AddDays(-1)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto Promoção."
            System.Windows.Forms.Application.DoEvents()
            Dim Data_Promocao As String, Comando As String

            Data_Promocao = ""
            Dim s As String = Format(Dt_Inicio_A_Iterar, "dd/MM/yyyy")
            Dim X As String = Format(DatePart(DateInterval.Day, Dt_Fim_A_Iterar, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00") & "/" &
                Dt_Inicio_A_Iterar.ToString("MM/yyyy")

            Comando = ""

            ' A client-side cursor gives an exact RecordCount and lets Filter work on the local
            ' rows, which the branching below relies on.
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Dates are compared as yyMMdd text, so 15/03/2024 becomes '240315'. A NULL company or
            ' branch column makes a promotion apply to every company or branch.
            Comando = "SELECT " &
                "CD_NOME_PROMOCAO, " &
                "CD_FORMA_PAGAMENTO, " &
                "DS_FORMA_PAGAMENTO, " &
                "CD_SUBGRUPO, " &
                "DS_SUBGRUPO, " &
                "DT_INICIO, " &
                "DT_FIM, " &
                "PR_MAXIMO_DESCONTO, " &
                "VL_PROMOCIONAL " &
            "FROM DBO.SEL_MATERIAIS_PROMOCAO " &
            "WHERE " &
                "(CD_SUBGRUPO = " & Cod_SubGrupo_Produto & ") And " &
                "(DT_INICIO <= '" & Format(CType(Dt_Promocao, Date), "yyMMdd") & "' AND " &
                "DT_FIM >= '" & Format(CType(Dt_Promocao, Date), "yyMMdd") & "')AND " &
                "(CD_EMPRESA IS NULL OR CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                "(CD_FILIAL IS NULL OR CD_FILIAL = " & Codigo_Filial & ")"

            'Abrindo o cursor
Abrir_SQL_Produtos_Promocao_Ler:
            ' On failure Get_DeadLock decides whether to jump back and run the same query again.
            ' The retry repeats for as long as it returns True.
            Try
                rs.Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Catch ex As Exception
                If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, txt_Unitario.FindForm.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then
                    GoTo Abrir_SQL_Produtos_Promocao_Ler
                End If
            End Try
            Comando = String.Empty

            ' Subgroup promotions exist, so the rows are narrowed to the requested payment form.
            ' Applying Filter changes RecordCount to the filtered count and moves to the first
            ' matching row, which is the row the field reads use.
            If rs.RecordCount > 0 Then
                rs.Filter = "CD_FORMA_PAGAMENTO = " & Cod_FrPagamento
                If rs.RecordCount > 0 Then
                    ' Only a positive promotional value counts. With zero or less, the outputs
                    ' keep their reset values even though a row matched.
                    If CDbl(rs.Fields.Item("VL_PROMOCIONAL").Value) > 0 Then
                        ' In silent mode the promotional price is only written to the control when
                        ' X_Campo_Adicional is set.
                        If X_Mostrar_Mensagem Then
                            txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                        End If
                        Pr_Desconto_Maximo = rs.Fields.Item("PR_MAXIMO_DESCONTO").Value
                        X_Produto_Promocao = True
                        ' The message for a payment-form-specific promotion adds the form's code
                        ' and description. The no-payment-form fallback omits them.
                        Ds_Mensagem = "PRODUTO EM PROMOÇÃO PARA A FORMA DE PAGAMENTO" & vbNewLine & vbNewLine &
                                    "Período da Promoção:" & vbNewLine &
                                    "Início: " & Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy") & "   Fim: " &
                                    Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy") & vbNewLine & vbNewLine & "Forma de Pagamento:" & vbNewLine & rs.Fields.Item("CD_FORMA_PAGAMENTO").Value & " - " & rs.Fields.Item("DS_FORMA_PAGAMENTO").Value
                        Dt_Fim_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                        Dt_Inicio_Promocao = Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy")
                        ' A non-numeric promotion code leaves Cod_Promocao as an empty string.
                        If IsNumeric(rs.Fields.Item("CD_NOME_PROMOCAO").Value) Then
                            Cod_Promocao = rs.Fields.Item("CD_NOME_PROMOCAO").Value
                        End If
                        ' Data_Promocao is read only in silent mode, where it replaces
                        ' Ds_Mensagem.
                        If X_Campo_Adicional Then
                            Data_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")

                            'Mostra o valor da promoção independente da opção do sistema
                            txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                        End If
                    End If
                    'Caso não encontre primeiro por FP, procura qualquer FP
                Else
                    ' The filter is cleared before the fallback so the new condition runs over all
                    ' the subgroup rows. In ADO Filter syntax, "= NULL" selects the rows whose
                    ' payment form is null, meaning promotions valid for any form.
                    rs.Filter = String.Empty
                    rs.Filter = "CD_FORMA_PAGAMENTO = NULL"
                    If rs.RecordCount > 0 Then
                        If CDbl(rs.Fields.Item("VL_PROMOCIONAL").Value) > 0 Then
                            If X_Mostrar_Mensagem Then
                                txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                            End If
                            Pr_Desconto_Maximo = rs.Fields.Item("PR_MAXIMO_DESCONTO").Value
                            X_Produto_Promocao = True
                            Ds_Mensagem = "PRODUTO EM PROMOÇÃO" & vbNewLine & vbNewLine & "Período da Promoção:" & vbNewLine & "Início: " &
                                    Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy") & "   Fim: " &
                                    Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                            Dt_Fim_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                            Dt_Inicio_Promocao = Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy")
                            If IsNumeric(rs.Fields.Item("CD_NOME_PROMOCAO").Value) Then
                                Cod_Promocao = rs.Fields.Item("CD_NOME_PROMOCAO").Value
                            End If
                            If X_Campo_Adicional Then
                                Data_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                                txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                            End If
                        End If
                    End If
                End If

            Else
                'Caso não encontre promoções através do tipo SubGrupo, tenta enontrar por produtos isolados
                If rs.State = ObjectStateEnum.adStateOpen Then
                    ' The recordset must be closed before it can be reopened with the
                    ' product-level query.
                    rs.Close()
                End If
                ' This second search matches the product code directly, with the same date,
                ' company and branch rules as the subgroup search.
                Comando = "SELECT " &
                "CD_NOME_PROMOCAO, " &
                "CD_FORMA_PAGAMENTO, " &
                "DS_FORMA_PAGAMENTO, " &
                "CD_SUBGRUPO, " &
                "DS_SUBGRUPO, " &
                "DT_INICIO, " &
                "DT_FIM, " &
                "PR_MAXIMO_DESCONTO, " &
                "VL_PROMOCIONAL " &
            "FROM DBO.SEL_MATERIAIS_PROMOCAO " &
            "WHERE " &
                "(CD_MATERIAL = " & Cod_Produto & ") AND " &
                "(DT_INICIO <= '" & Format(CType(Dt_Promocao, Date), "yyMMdd") & "' AND " &
                "DT_FIM >= '" & Format(CType(Dt_Promocao, Date), "yyMMdd") & "')AND " &
                "(CD_EMPRESA IS NULL OR CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                "(CD_FILIAL IS NULL OR CD_FILIAL = " & Codigo_Filial & ")"

                'Abrindo o cursor
Abrir_SQL_Produtos_Promocao_Ler_Pr:
                Try
                    rs.Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Catch ex As Exception
                    If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, txt_Unitario.FindForm.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then
                        GoTo Abrir_SQL_Produtos_Promocao_Ler_Pr
                    End If
                End Try
                Comando = String.Empty
                If rs.RecordCount > 0 Then
                    rs.Filter = String.Empty
                    ' The payment-form step works as in the subgroup branch.
                    rs.Filter = "CD_FORMA_PAGAMENTO = " & Cod_FrPagamento
                    If rs.RecordCount > 0 Then
                        If CDbl(rs.Fields.Item("VL_PROMOCIONAL").Value) > 0 Then
                            If X_Mostrar_Mensagem Then
                                txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                            End If
                            Pr_Desconto_Maximo = rs.Fields.Item("PR_MAXIMO_DESCONTO").Value
                            X_Produto_Promocao = True
                            Ds_Mensagem = "PRODUTO EM PROMOÇÃO PARA A FORMA DE PAGAMENTO" & vbNewLine & vbNewLine &
                                        "Período da Promoção:" & vbNewLine &
                                        "Início: " & Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy") & "   Fim: " &
                                        Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy") & vbNewLine & vbNewLine & "Forma de Pagamento:" & vbNewLine & rs.Fields.Item("CD_FORMA_PAGAMENTO").Value & " - " & rs.Fields.Item("DS_FORMA_PAGAMENTO").Value
                            Dt_Fim_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                            Dt_Inicio_Promocao = Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy")
                            If IsNumeric(rs.Fields.Item("CD_NOME_PROMOCAO").Value) Then
                                Cod_Promocao = rs.Fields.Item("CD_NOME_PROMOCAO").Value
                            End If
                            If X_Campo_Adicional Then
                                Data_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")

                                'Mostra o valor da promoção independente da opção do sistema
                                txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                            End If
                        End If
                        'Caso não encontre primeiro por FP, procura qualquer FP
                    Else
                        rs.Filter = String.Empty
                        ' Unlike the subgroup fallback, this one also requires CD_SUBGRUPO to be
                        ' null, so only product rows not tied to a subgroup are used.
                        rs.Filter = "CD_SUBGRUPO = NULL AND CD_FORMA_PAGAMENTO = NULL"
                        If rs.RecordCount > 0 Then
                            If CDbl(rs.Fields.Item("VL_PROMOCIONAL").Value) > 0 Then
                                If X_Mostrar_Mensagem Then
                                    txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                                End If
                                Pr_Desconto_Maximo = rs.Fields.Item("PR_MAXIMO_DESCONTO").Value
                                X_Produto_Promocao = True
                                Ds_Mensagem = "PRODUTO EM PROMOÇÃO" & vbNewLine & vbNewLine & "Período da Promoção:" & vbNewLine & "Início: " &
                                        Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy") & "   Fim: " &
                                        Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                                Dt_Fim_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                                Dt_Inicio_Promocao = Format(CType(rs.Fields.Item("DT_INICIO").Value, Date), "dd/MM/yyyy")
                                If IsNumeric(rs.Fields.Item("CD_NOME_PROMOCAO").Value) Then
                                    Cod_Promocao = rs.Fields.Item("CD_NOME_PROMOCAO").Value
                                End If
                                If X_Campo_Adicional Then
                                    Data_Promocao = Format(CType(rs.Fields.Item("DT_FIM").Value, Date), "dd/MM/yyyy")
                                    txt_Unitario.Text = rs.Fields.Item("VL_PROMOCIONAL").Value
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            rs.Close()
            rs = Nothing
Final_Return:
            frm_Principal.st_Status.Text = "Pronto."
Final:
            'Exibe a mensagem caso o parâmetro esteja habilitado ou escreve texto vazio
            If X_Mostrar_Mensagem = False Then
                If IsDate(Data_Promocao) And X_Campo_Adicional Then
                    Ds_Mensagem = Data_Promocao
                Else
                    Ds_Mensagem = ""
                End If
            Else
                ' A non-blank message means a promotion was found. X_Utilizar_Valor_Promocao
                ' chooses between a plain notice and a Yes/No question whose default button is No.
                If Trim(Ds_Mensagem) <> "" Then
                    'Perguntando para o usuário se ele quer usar o valor promocional
                    If Not X_Utilizar_Valor_Promocao Then
                        MsgBox(Ds_Mensagem, vbInformation, My.Application.Info.Title)
                    Else
                        ' Answering No restores the saved price and clears the discount and the
                        ' flag, so no Promocao object is built below.
                        If MsgBox(Ds_Mensagem & vbNewLine & vbNewLine & "Utilizar Valor em Promoção?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                            'Zera os valores usados pela promoção e restaura o preço original
                            Pr_Desconto_Maximo = CType(0, String)
                            txt_Unitario.Text = Unitario_Temp
                            X_Produto_Promocao = False
                        End If
                    End If
                End If
            End If
            ' The Promocao object is built only when the promotion survived the user's choice, and
            ' it carries the code and dates captured from the chosen row.
            If X_Produto_Promocao Then
                Promocao = New Promocao
                Promocao.CodigoPromocao = Cod_Promocao
                Promocao.DataFim = Dt_Fim_Promocao
                Promocao.DataInicio = Dt_Inicio_Promocao
            End If
        Catch ex As Exception
            ' On any error the flag is cleared and Ds_Mensagem is emptied in silent mode. Values
            ' already written to Pr_Desconto_Maximo or the control before the failure stay as they
            ' are.
            Fechar_Recordset(rs)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, txt_Unitario.FindForm.Name, Nothing)
            If X_Mostrar_Mensagem = False Then
                Ds_Mensagem = ""
            End If
            X_Produto_Promocao = False

        End Try
        ' The control's text is returned on every path, including after an error.
        Return txt_Unitario.Text
    End Function

    ''' <summary>
    ''' Returns a DataSet with at most one configuration row per query. The product-specific row
    ''' takes precedence over the subgroup row.
    ''' </summary>
    Public Function Get_Configuracao_Impostos_Entidade(ByVal Formulario As System.Windows.Forms.Form, ByVal Cod_Entidade As String, ByVal Cod_Produto As String)
        Dim rs_Impostos As New Data.DataSet
        Try

            Dim rs As New ADODB.Recordset
            Dim Cod_SubGrupo_Produto As String
            ' Non-numeric codes are sent as the SQL literal NULL instead of being quoted.
            Dim Cod_Entidade_Sql As String = If(IsNumeric(Cod_Entidade), Cod_Entidade, "NULL")
            Dim Cod_Produto_Sql As String = If(IsNumeric(Cod_Produto), Cod_Produto, "NULL")


            frm_Principal.st_Status.Text = "Aguarde... Verificando SubGrupo do Produto."
            System.Windows.Forms.Application.DoEvents()

            Cod_SubGrupo_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto_Sql, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Config. Impostos Entidade."
            System.Windows.Forms.Application.DoEvents()

            ' Both queries fill rs_Impostos under the same table name. The subgroup query runs
            ' only when table 0 of the first result has no rows.
            Set_Data_Pesquisa("SELECT TOP 1 * FROM DBO.SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS " &
                                    "WHERE CD_ENTIDADE = " & Cod_Entidade_Sql & " AND CD_MATERIAL = " & Cod_Produto_Sql, rs_Impostos, "SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS", 0)
            If rs_Impostos.Tables(0).Rows.Count > 0 Then
                ' A product-specific row was found, so the subgroup lookup is skipped.
                GoTo Final
            Else
                Set_Data_Pesquisa("SELECT TOP 1 * FROM DBO.SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS " &
                                    "WHERE CD_ENTIDADE = " & Cod_Entidade_Sql & " AND CD_SUBGRUPO = " & Cod_SubGrupo_Produto, rs_Impostos, "SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS", 0)
            End If
Final:
        Catch ex As Exception
            ' After an error the DataSet is still returned, in whatever state the queries left it.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
        Return rs_Impostos
    End Function

    ''' <summary>
    ''' Returns the ICMS reduction percentage of the first active, non-service material matching the
    ''' code. Pr_Reducao_ICMS is taken by value and is returned unchanged when nothing matches or an
    ''' error occurs.
    ''' </summary>
    Public Function Validar_Reducao(ByVal Formulario As System.Windows.Forms.Form, ByVal Cod_Produto As String, ByVal Pr_Reducao_ICMS As String) As String
        Try

            Dim pConfig As New Data.DataSet
            Dim XPesquisaCodIdentVinculados As Boolean = False
            ' The linked-code search flag comes from the first row of the system defaults. Its
            ' text is converted to Boolean on assignment, and it stays False when the defaults
            ' have no table or no rows.
            pConfig = Get_Configuracoes_Padrao_Sistema()
            If pConfig.Tables.Count > 0 Then
                If pConfig.Tables(0).Rows.Count > 0 Then
                    XPesquisaCodIdentVinculados = pConfig.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Dim rs_Select As New ADODB.Recordset
            ' Top_Select refers to the same recordset object, so the connection and cursor
            ' settings made through it apply to rs_Select.
            Dim Top_Select As ADODB.Recordset = rs_Select
            Dim Cmd_SQL As String
            ' Apostrophes are doubled because this value is embedded in quoted SQL literals. The
            ' numeric comparison uses the raw code, or NULL when the code isn't numeric.
            Dim Cod_Produto_Sql As String = Replace(Cod_Produto, "'", "''")
            Dim Cod_Material_Sql As String = If(IsNumeric(Cod_Produto), Cod_Produto, "NULL")

            With Top_Select
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Procurando através do código do produto
            Cmd_SQL = "SELECT NR_PERCENTUAL_RED_ICMS " &
            "FROM DBO.SEL_MATERIAIS " &
                "WHERE (X_SERVICO = 0) " &
                    "AND (CD_MATERIAL = " & Cod_Material_Sql & " OR CD_CODBARRA = '" & Cod_Produto_Sql & "' OR CD_IDENTIFICACAO = '" & Cod_Produto_Sql & "') " &
                    "AND (X_ATIVO = 1) " &
                    "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

            ' The code is matched as a material number, a barcode or an identification code.
            ' CD_FILIAL_MATERIAL holds a semicolon-separated branch list, so the four branch
            ' conditions cover an exact value, the last entry, the first entry and a middle entry.
            ' For example, branch 5 in "1;5;7" matches '%;5;%'.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, rs_Select, Cmd_SQL)

            Cmd_SQL = String.Empty
            ' The second search runs only when the system option is on and the first search found
            ' nothing. The text from Get_Materiais_Codigo_Identificacao is appended inside the
            ' code conditions as further alternatives.
            If XPesquisaCodIdentVinculados = True Then
                If rs_Select.RecordCount = 0 Then
                    If rs_Select.State = ObjectStateEnum.adStateOpen Then rs_Select.Close()
                    Cmd_SQL = "SELECT NR_PERCENTUAL_RED_ICMS " &
                    "FROM DBO.SEL_MATERIAIS " &
                        "WHERE (X_SERVICO = 0) " &
                            "AND (CD_MATERIAL = " & Cod_Material_Sql & " OR CD_CODBARRA = '" & Cod_Produto_Sql & "' OR CD_IDENTIFICACAO = '" & Cod_Produto_Sql & "'" & Get_Materiais_Codigo_Identificacao(Cod_Produto, False, False) & ") " &
                            "AND (X_ATIVO = 1) " &
                            "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, rs_Select, Cmd_SQL)
                    Cmd_SQL = String.Empty
                End If
            End If

            ' When several materials match, the first row's percentage replaces the default.
            If rs_Select.RecordCount > 0 Then
                Pr_Reducao_ICMS = rs_Select.Fields.Item("NR_PERCENTUAL_RED_ICMS").Value
            End If
            rs_Select.Close()
            rs_Select = Nothing
            Top_Select = Nothing
            Validar_Reducao = Pr_Reducao_ICMS
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
            ' On error the percentage passed in is returned after the error is reported.
            Validar_Reducao = Pr_Reducao_ICMS
        End Try


    End Function

End Module
