' Shared database helpers used by the application's forms. They check stock promotions, exchange
' rules, pending titles, production orders, pending costs and CFOP filters, and they build the
' approximate-tax note on invoices. Several methods follow one sequence: reject a non-numeric key,
' show a wait message in frm_Principal.st_Status and call Application.DoEvents, open a client-side
' Recordset on CnBanco through Abrir_RecordSet, then read RecordCount and fields and close.
' Failures go to Trata_Erros instead of reaching the caller, so each function returns whatever
' default it had already assigned. Company and branch scope comes from the shared Variaveis
' settings.
Imports System.ComponentModel
Imports System.Text
Imports ADODB

Partial Public Module Funcoes

#Region "Funçõs Gerais"

    ''' <summary>
    ''' Non-numeric codes return 0 without querying. Otherwise it reads the promotional value for
    ''' the material and payment form whose DT_FIM is not earlier than Busca_DataHora_Servidor(1),
    ''' and ISNULL turns a null price into 0.
    ''' </summary>
    Public Function ObterValorPromocionalProduto(CodigoMaterial As String, formaPagamento As String) As Decimal
        If Not IsNumeric(CodigoMaterial) OrElse Not IsNumeric(formaPagamento) Then
            Return 0
        End If
        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(VL_PROMOCIONAL, 0) FROM TBL_MATERIAIS_PROMOCAO WHERE CD_MATERIAL = {CodigoMaterial} AND CD_FORMA_PAGAMENTO = {formaPagamento} AND DT_FIM >= '{Busca_DataHora_Servidor(1)}'")
    End Function

    ''' <summary>
    ''' Same filter as ObterValorPromocionalProduto, but it counts matching rows. The count is
    ''' requested as Boolean, so a non-zero count is meant to report an active promotion.
    ''' </summary>
    Public Function ProdutoEstaEmPromocao(CodigoMaterial As String, formaPagamento As String) As Boolean
        If Not IsNumeric(CodigoMaterial) OrElse Not IsNumeric(formaPagamento) Then
            Return False
        End If
        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT COUNT(CD_ID) FROM TBL_MATERIAIS_PROMOCAO WHERE CD_MATERIAL = {CodigoMaterial} AND CD_FORMA_PAGAMENTO = {formaPagamento} AND DT_FIM >= '{Busca_DataHora_Servidor(1)}'")
    End Function

    ''' <summary>
    ''' Appends an approximate-tax text to an invoice observation, writes it to
    ''' TBL_NOTAS_FATURAMENTO.DS_OBS and returns the combined text. Every early exit, the no-text
    ''' case and any error return Observacao unchanged.
    ''' </summary>
    Public Function AtualizarObservacaoLeiTransparenciaTotalizada(CodigoLancamento As Long, CodigoCliente As Long, Observacao As String) As String

        Try

            ' Makes the method idempotent. If either generated prefix is already present, nothing
            ' is appended or saved again. A Nothing Observacao throws here, is caught below, and
            ' Nothing is returned.
            If Observacao.IndexOf("Valor Aproximado dos Tributos R$") >= 0 OrElse Observacao.IndexOf("Trib Aprox R$") >= 0 Then
                Return Observacao
            End If

            Dim MetodoTotalizado As Integer = 1

            'MetodoTotalizado ->Tributos Totalizada; CodigoLancamento
            If Variaveis.Nr_Metodo_Gerar_Obs_Lei_Transparencia <> MetodoTotalizado Then
                Return Observacao
            End If

            ' Reads the customer's classification type as a Boolean. Customers for whom this
            ' yields False get no tax text.
            Dim clienteEhOptanteSimplesNacional As Boolean = retornarValorConsulta(Of Boolean)($"SELECT NR_TIPO_CLASSFICACAO FROM TBL_ENTIDADES CLIENTES JOIN TBL_ENTIDADES_CLASSIFICACAO CLASSIFICACAO ON CLIENTES.CD_CLASSIFICACAO = CLASSIFICACAO.CD_CLASSIFICACAO WHERE CLIENTES.CD_ENTIDADE = {CodigoCliente}", True, False)

            If Not clienteEhOptanteSimplesNacional Then
                Return Observacao
            End If
            Dim ObsTrib As New StringBuilder
            Dim Sql As New StringBuilder
            Dim Rst As Recordset = New Recordset

            Sql.Append("SELECT VL_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF_FEDERAL, ")
            Sql.Append("       VL_TRIBUTOS_NF_ESTADUAL, VL_TRIBUTOS_NF_MUNICIPAL ")
            Sql.Append("  FROM dbo.TBL_NOTAS_FATURAMENTO ")
            Sql.Append($"WHERE DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {CodigoLancamento}")

            Try
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, which the
                    ' check below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(Sql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    ' Only the first row is read. Each branch below fills ObsTrib or leaves it
                    ' empty, and an empty ObsTrib skips the update.
                    If .RecordCount > 0 Then
                        Select Case Variaveis.Nr_Padrao_Lei_Transparencia
                            ' Lists each positive portion, joined by " e R$ ". Example: federal 0,
                            ' state 12.5, municipal 3 gives "Trib Aprox R$ 12.50 Estadual e R$
                            ' 3.00 Municipal Fonte: IBPT". If all three are zero, nothing is
                            ' written.
                            Case 1 'NAKED = 1

                                'Trib Aprox R$ 23.91 Federal Fonte: IBPT
                                If (CDbl(.Fields("VL_TRIBUTOS_NF_FEDERAL").Value) > 0) OrElse
                                    (CDbl(.Fields("VL_TRIBUTOS_NF_ESTADUAL").Value) > 0) OrElse
                                    CDbl(.Fields("VL_TRIBUTOS_NF_MUNICIPAL").Value) > 0 Then
                                    ObsTrib.Append("Trib Aprox R$ ")

                                    If CDbl(.Fields("VL_TRIBUTOS_NF_FEDERAL").Value) > 0 Then
                                        ' Format uses the current culture, so a comma decimal such
                                        ' as "23,91" is turned into "23.91" to keep a dot in the
                                        ' stored text.
                                        ObsTrib.Append(Format(CDbl(.Fields("VL_TRIBUTOS_NF_FEDERAL").Value), "0.00").Replace(",", ".") & " Federal")
                                    End If

                                    If CDbl(.Fields("VL_TRIBUTOS_NF_ESTADUAL").Value) > 0 Then

                                        ' The separator depends on whether an earlier portion was
                                        ' appended. The builder already holds "Trib Aprox R$ ", so
                                        ' only "Federal" can trigger it here.
                                        If (ObsTrib.ToString.IndexOf("Federal") >= 0) Then
                                            ObsTrib.Append(" e R$ ")
                                        End If

                                        ObsTrib.Append(Format(CDbl(.Fields("VL_TRIBUTOS_NF_ESTADUAL").Value), "0.00").Replace(",", ".") & " Estadual")

                                    End If

                                    If CDbl(.Fields("VL_TRIBUTOS_NF_MUNICIPAL").Value) > 0 Then

                                        ' Either earlier portion triggers the separator. With only
                                        ' municipal positive, the value follows the prefix
                                        ' directly.
                                        If (ObsTrib.ToString.IndexOf("Federal") >= 0) OrElse
                                        (ObsTrib.ToString.IndexOf("Estadual") >= 0) Then
                                            ObsTrib.Append(" e R$ ")
                                        End If

                                        ObsTrib.Append(Format(CDbl(.Fields("VL_TRIBUTOS_NF_MUNICIPAL").Value), "0.00").Replace(",", ".") & " Municipal")

                                    End If

                                    ObsTrib.Append(" Fonte: IBPT")

                                End If

                            ' Writes total and rate with two decimals each. Example: 533.93 and
                            ' 7.7108 give "Valor Aproximado dos Tributos R$ 533.93 (7.71%) Fonte:
                            ' Propria".
                            Case 2 'NACIONAL FEDERAL

                                'Valor Aproximado dos Tributos R$ 533.93 (7.7108%)
                                ObsTrib.Append(String.Format("Valor Aproximado dos Tributos R$ {0} ({1}%) Fonte: Propria", Format(CDbl(.Fields("VL_TRIBUTOS_NF").Value), "0.00").Replace(",", "."), Format(CDbl(.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value), "0.00").Replace(",", ".")))
                            ' Any other standard leaves ObsTrib empty, so no update happens and
                            ' Observacao is returned.
                            Case Else

                        End Select

                    End If
                End With
            Finally
                ' Runs even when a field conversion throws, so the recordset is closed before the
                ' outer Catch reports the error.
                If Rst.State = ObjectStateEnum.adStateOpen Then
                    Rst.Close()
                End If
                Rst = Nothing
            End Try

            If Not String.IsNullOrEmpty(ObsTrib.ToString) Then

                Dim obsTotal As String

                ' A blank or whitespace-only observation is replaced by the tax text. Otherwise
                ' the two are joined with ". ".
                If (String.IsNullOrEmpty(Observacao.Trim())) Then
                    obsTotal = ObsTrib.ToString()
                Else
                    obsTotal = $"{Observacao}. {ObsTrib.ToString}"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Lei Transparência."
                Application.DoEvents()

                ' Single quotes are doubled so the text stays inside the SQL string literal.
                CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '{obsTotal.Replace("'", "''")}' WHERE CD_LANCAMENTO = {CodigoLancamento}")

                ' Runs only after the UPDATE, with the same table and CD_LANCAMENTO filter, so it
                ' acts on the row as just written.
                GravarMD5($"CD_LANCAMENTO = {CodigoLancamento}", "TBL_NOTAS_FATURAMENTO", "")

                Return obsTotal

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

        Return Observacao

    End Function

    ''' <summary>
    ''' Starts as True, so non-numeric codes, errors and materials with no exchange list all allow
    ''' the exchange. It returns False, and warns, only when the material has an exchange list that
    ''' lacks Cod_Produto_Troca. Example: material 10 lists 20 and 30; checking 40 gives False.
    ''' </summary>
    Public Function Verifica_Item_Troca(ByVal Cod_Produto As String, ByVal Cod_Produto_Troca As String) As Boolean
        Verifica_Item_Troca = True
        Try

            If Not IsNumeric(Cod_Produto) OrElse Not IsNumeric(Cod_Produto_Troca) Then
                Return True
            End If

            Dim RsItemTroca As New ADODB.Recordset : Dim X_Select As String = ""
            With RsItemTroca
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_Select = "SELECT CD_MATERIAL, CD_MATERIAL_TROCA FROM DBO.TBL_MATERIAIS_ITEM_TROCA WHERE CD_MATERIAL = " & Cod_Produto
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RsItemTroca, X_Select) : X_Select = String.Empty

                If .RecordCount > 0 Then

                    ' The filter runs on the client-side rows already loaded, so RecordCount now
                    ' counts only matching exchange items.
                    .Filter = "CD_MATERIAL_TROCA = " & Cod_Produto_Troca

                    If .RecordCount <= 0 Then
                        Verifica_Item_Troca = False
                        MsgBox("PRODUTO NÃO PERMITIDO PARA TROCA!" & vbNewLine & "VERIFIQUE AS CONFIGURAÇÕES DO PRODUTO [OPÇÃO ITENS DE TROCA].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                End If

                .Close() : RsItemTroca = Nothing
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Returns True, and shows a warning, when the entity has any title with a positive balance in
    ''' the current branch and company. X_Receber picks the receivable view with CD_CLIENTE or the
    ''' payable view with CD_FORNECEDOR. A non-numeric code returns False before any status text is
    ''' set.
    ''' </summary>
    Public Function Get_Titulos_Receber_Pagar_Pendente(ByVal Cod_Entidade As String, ByVal Formulario As Form, ByVal X_Receber As Boolean) As Boolean
        Get_Titulos_Receber_Pagar_Pendente = False

        If Not IsNumeric(Cod_Entidade) Then
            Exit Function
        End If

        Try

            If X_Receber Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos à Receber Pendente."

            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos à Pagar Pendente."

            End If
            Application.DoEvents()

            Dim RsExiste As New ADODB.Recordset : Dim X_Select As String = ""
            With RsExiste
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If X_Receber Then
                    ' TOP 1 is enough because only existence matters.
                    X_Select = "SELECT TOP 1 CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (CD_CLIENTE    = " & Cod_Entidade & ") AND (CD_FILIAL = " &
                                        Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (VL_SALDO > 0)"

                Else
                    X_Select = "SELECT TOP 1 CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA  WHERE (CD_FORNECEDOR = " & Cod_Entidade & ") AND (CD_FILIAL = " &
                                        Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (VL_SALDO > 0)"

                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RsExiste, X_Select) : X_Select = String.Empty
                If .RecordCount > 0 Then
                    Get_Titulos_Receber_Pagar_Pendente = True
                Else
                    Get_Titulos_Receber_Pagar_Pendente = False
                End If
                .Close() : RsExiste = Nothing
            End With

            If Get_Titulos_Receber_Pagar_Pendente Then
                If X_Receber Then
                    MsgBox("A ENTIDADE ATUAL TAMBÉM POSSUI TÍTULOS A RECEBER PENDENTES!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else
                    MsgBox("A ENTIDADE ATUAL TAMBÉM POSSUI TÍTULOS A PAGAR PENDENTES!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Compares the active MDI child with Formulario by Name only, so any open form with the same
    ''' Name counts as active. With no active child, ActiveMdiChild is Nothing, the exception is
    ''' reported, and True is returned.
    ''' </summary>
    Public Function Verifica_Formulario_Ativo(ByVal Formulario As Form) As Boolean
        Verifica_Formulario_Ativo = True
        Try
            If frm_Principal.ActiveMdiChild.Name <> Formulario.Name Then
                Verifica_Formulario_Ativo = False

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
            Return Verifica_Formulario_Ativo

        End Try
    End Function

    ''' <summary>
    ''' True only when changing expired records is not allowed, Dt_Vencimento is a valid date, and
    ''' the login date is strictly later. A due date equal to the login date is not overdue.
    ''' X_Atualizar_Valor only adds a line to the message; no values are changed here.
    ''' </summary>
    Public Function Get_Lancamento_Vencido(ByVal Dt_Vencimento As String, ByVal Formulario As Form, ByVal X_Exibir_MSG As Boolean, ByVal X_Atualizar_Valor As Boolean) As Boolean
        Get_Lancamento_Vencido = False : Dim Msg As String = "ATENÇÃO... LANÇAMENTO ATUAL ENCONTRA-SE VENCIDO!"

        Try

            If X_Atualizar_Valor Then
                Msg = Msg & vbNewLine & "OS VALORES SERÃO ATUALIZADOS DE ACORDO COM O CADASTRO DE PRODUTOS."
            End If

            If Not Variaveis.X_Altera_Orcamento_Vencido AndAlso
                IsDate(Dt_Vencimento) AndAlso
                CDate(Variaveis.Dt_Servidor_Login) > CDate(Dt_Vencimento) Then

                If X_Exibir_MSG Then
                    MsgBox(Msg, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                End If

                Get_Lancamento_Vencido = True
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sums the cost of the quantities recorded for the production entry.
    ''' </summary>
    Public Function BuscarValorCustoTotalApontado(ByVal cdEntrada As Integer) As Decimal

        Dim valorDesconto As Decimal = Decimal.Zero

        Try

            Dim rs As New Recordset
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim X_Select = "SELECT SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) AS VL_CUSTO FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & cdEntrada & ") "
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rs, X_Select)
                X_Select = String.Empty

                If .RecordCount > 0 Then
                    ' SUM without GROUP BY returns one row even when nothing matches, holding
                    ' NULL, which becomes 0 here. Errors also leave the result at zero.
                    valorDesconto = If(IsNothing(.Fields("VL_CUSTO").Value) OrElse IsDBNull(.Fields("VL_CUSTO").Value), 0, .Fields("VL_CUSTO").Value)
                End If

                .Close()
            End With
            rs = Nothing

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

        Return valorDesconto
    End Function

    ''' <summary>
    ''' Returns True, and warns, when the order linked to the sale order exists and its CD_STATUS is
    ''' not 2. Only the first returned row is checked. "Pronto." is shown only when no error occurs.
    ''' </summary>
    Public Function Verifica_OP_Pendente_Pedidos(ByVal Formulario As Form, ByVal Cod_Pedido As String) As Boolean
        Verifica_OP_Pendente_Pedidos = False

        Try
            If Not IsNumeric(Cod_Pedido) Then
                ' A non-numeric order code is replaced by 0, so the query is still built with a
                ' numeric value.
                Cod_Pedido = 0
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Status Ordem de Produção Vinculada."
            Application.DoEvents()

            Dim RsExiste As New ADODB.Recordset : Dim X_Select As String = ""
            With RsExiste
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                X_Select = "SELECT CD_ENTRADA, CD_STATUS, DS_STATUS FROM DBO.SEL_ORDEM_PRODUCAO_PESQUISA WHERE CD_PEDIDO = " & Cod_Pedido
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, RsExiste, X_Select) : X_Select = String.Empty

                If .RecordCount > 0 AndAlso .Fields("CD_STATUS").Value <> 2 Then
                    MsgBox("ORDEM DE PRODUÇÃO VINCULADA DEVE ESTAR FINALIZADA!" & vbNewLine &
                                  "CÓDIGO ORDEM DE PRODUÇÃO: " & .Fields("CD_ENTRADA").Value & vbNewLine &
                                  "STATUS ATUAL: " & .Fields("CD_STATUS").Value & " - " & .Fields("DS_STATUS").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Verifica_OP_Pendente_Pedidos = True

                End If

                .Close() : RsExiste = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Appends one "DS_CFOP = '...'" term per non-null CFOP column of each row, each ending in " OR
    ''' ", into the caller's Filtro.
    ''' </summary>
    Public Sub Get_CFOP_Devolucao(ByVal Formulario As Form, ByVal Cod_Tipo_Documento As String, ByRef Filtro As String)
        Try

            If IsNumeric(Cod_Tipo_Documento) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CFOP Tipo Documentos."
                Application.DoEvents()

                Dim RsBusca As New ADODB.Recordset : Dim X_Select As String = ""
                With RsBusca
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    X_Select = "SELECT DS_CFOP_DENTRO, DS_CFOP_FORA FROM DBO.SEL_TIPO_DOCUMENTOS_CFOP WHERE CD_TIPODOCUMENTO = " & Cod_Tipo_Documento
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, RsBusca, X_Select) : X_Select = String.Empty

                    If .RecordCount > 0 Then
                        Do Until .EOF
                            If Not IsDBNull(.Fields("DS_CFOP_DENTRO").Value) Then
                                Filtro = Filtro & "DS_CFOP = '" & .Fields("DS_CFOP_DENTRO").Value & "' OR "
                            End If

                            If Not IsDBNull(.Fields("DS_CFOP_FORA").Value) Then
                                Filtro = Filtro & "DS_CFOP = '" & .Fields("DS_CFOP_FORA").Value & "' OR "
                            End If

                            .MoveNext()
                        Loop
                    End If

                    .Close() : RsBusca = Nothing
                End With
            End If

            If Trim(Filtro) <> "" Then
                ' Drops the trailing " OR " (four characters) and wraps the result in parentheses.
                ' Example: rows giving X and Y produce "(DS_CFOP = 'X' OR DS_CFOP = 'Y')". This
                ' step runs even when no rows were added, so any non-blank Filtro passed in must
                ' already end with " OR ".
                Filtro = "(" & Mid(Filtro, 1, Len(Filtro) - 4) & ")"

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' True when the material has cost rows with a null CD_CONTADOR in the current company and
    ''' branch. Non-numeric codes and errors return False.
    ''' </summary>
    Public Function Get_Custo_Pendente(ByVal Cod_Material As String) As Boolean
        Get_Custo_Pendente = False

        Try
            If IsNumeric(Cod_Material) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Pendente do Material - " & Cod_Material
                Application.DoEvents()

                Dim RsCusto As New ADODB.Recordset : Dim X_Select As String = ""
                With RsCusto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    X_Select = "SELECT COUNT(*) AS TOTAL FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO WHERE CD_CONTADOR IS NULL AND CD_MATERIAL = " & Cod_Material & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RsCusto, X_Select) : X_Select = String.Empty

                    ' COUNT(*) always returns one row, so the decision rests on TOTAL.
                    If .RecordCount > 0 AndAlso .Fields("TOTAL").Value > 0 Then
                        Get_Custo_Pendente = True

                    End If

                    .Close() : RsCusto = Nothing
                End With
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Applies a CPF or CNPJ mask and returns the input unchanged if it does not fit.
    ''' </summary>
    Public Function Formata_CNPJ_CPF(ByVal Formulario As Form, ByVal Nr_CPFCNPJ As String) As String
        Formata_CNPJ_CPF = Nr_CPFCNPJ
        Try
            Dim _Mtp As MaskedTextProvider

            ' Fourteen or more characters select the CNPJ mask with alphanumeric positions.
            ' Example: "11222333444455" becomes "11.222.333/4444-55". Shorter input uses the CPF
            ' mask, so "11122233344" becomes "111.222.333-44".
            If Len(Nr_CPFCNPJ) >= 14 Then
                _Mtp = New MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")
            Else
                _Mtp = New MaskedTextProvider("999\.999\.999\-99")
            End If

            ' Set returns False when the text does not fit the mask, and then the original value
            ' is kept.
            If _Mtp.Set(Formata_CNPJ_CPF) Then
                Formata_CNPJ_CPF = _Mtp.ToString()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, Nothing)
        End Try

    End Function

#End Region

End Module
