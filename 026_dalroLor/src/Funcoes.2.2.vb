' Holds shared helpers for sales and finance checks. One helper writes the connection strings,
' passed through Cryptografia.clsCrypto, to files beside the executable. Two helpers decide
' whether an entity may take a product under the Polícia Federal or Exército authorization tables;
' they return True whenever no restriction applies and show progress in frm_Principal's status bar
' while querying. Another reads the FCP ST value of a quote or order item. The last three decide
' whether installments are recalculated: ObterMetodoRecalcularParcelas combines the company/branch
' setting with the payment-method flag from RecalcularParcelas, and
' VerificarAutorizacaoRecalculoParcela asks the user on top of that result.
Imports System.Reflection
Imports System.Text

Partial Public Module Funcoes

    ''' <summary>
    ''' Writes the ConexaoBd.CnBanco connection string, after clsCrypto with True, to clqcon.dll in
    ''' the application directory. It writes the CnBanco_Log string to clqconh.dll only when the log
    ''' connection is open. Any existing file is deleted before it is rewritten. Every exception is
    ''' caught and discarded, so the caller never learns whether the files were written.
    ''' </summary>
    Private Sub SetDLL()

        Try

            Dim arquivoCrypto As New Cryptografia
            Dim sr As System.IO.StreamWriter

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\clqcon.dll") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\clqcon.dll")
            End If

            sr = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\clqcon.dll")
            sr.Write(arquivoCrypto.clsCrypto(ConexaoBd.CnBanco.ConnectionString, True))
            sr.Close()

            ' A closed log connection skips this part entirely, leaving any earlier clqconh.dll as
            ' it was.
            If ConexaoBd.CnBanco_Log.State = ADODB.ObjectStateEnum.adStateOpen Then

                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\clqconh.dll") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\clqconh.dll")
                End If

                sr = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\clqconh.dll")
                sr.Write(arquivoCrypto.clsCrypto(ConexaoBd.CnBanco_Log.ConnectionString, True))
                sr.Close()

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when the entity has at least one row in
    ''' TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL and this product is not among them. An entity with no
    ''' rows may take any product. Limite_Venda_Mes uses this to decide whether a licensed customer
    ''' keeps its full limit or drops to the no-license one.
    ''' </summary>
    Public Function Verifica_Produto_Autorizados_PF(Cod_Entidade As String, Cod_Produto As String) As Boolean

        ' Default result, kept by both non-numeric early exits and by an entity with no
        ' authorization rows.
        Verifica_Produto_Autorizados_PF = True

        Try

            If Not IsNumeric(Cod_Entidade) Then
                Exit Function
            End If

            If Not IsNumeric(Cod_Produto) Then
                Exit Function
            End If

            Dim Cont As Double

            'Verificar se existe alguma autorizacao de produto para a entidade
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Autorizados PF."
            System.Windows.Forms.Application.DoEvents()

            ' A zero count means the entity has no product restriction, so the per-product query
            ' is skipped. If CInt cannot convert the count, it throws into the Catch with the
            ' result still True.
            Cont = CInt(Busca_Count("TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL", "CD_ENTIDADE = " & Cod_Entidade))

            If Cont > 0 Then

                Dim Rst_x = New ADODB.Recordset
                Dim SQL As String = ""

                'Verificar se o produto esta entre os autorizados
                frm_Principal.st_Status.Text = "Aguarde... Verificando Produto Autorizado PF."
                System.Windows.Forms.Application.DoEvents()

                With Rst_x
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives RecordCount the real row count. A server-side
                    ' forward-only cursor reports -1, which would read as "not authorized" below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                SQL = "SELECT CD_MATERIAL FROM DBO.TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL" & _
                      " WHERE CD_MATERIAL = " & Cod_Produto & _
                      " AND CD_ENTIDADE = " & Cod_Entidade
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, "", 0, Rst_x, SQL)
                SQL = String.Empty

                ' Example: entity 10 authorized for products 5 and 7; product 5 finds one row and
                ' returns True, product 9 finds none and returns False.
                If Rst_x.RecordCount > 0 Then
                    Verifica_Produto_Autorizados_PF = True
                Else
                    Verifica_Produto_Autorizados_PF = False
                End If

                Rst_x.Close()
                Rst_x = Nothing

            End If

        Catch ex As Exception
            ' After an error, the function returns whatever was last assigned, normally the
            ' default True.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Same check as Verifica_Produto_Autorizados_PF against TBL_ENTIDADES_PRODUTOS_EXERCITO;
    ''' LimiteVendaMesExercito uses it for its licensed-limit fallback.
    ''' </summary>
    Public Function VerificaProdutoAutorizadoExercito(Cod_Entidade As String, _
                                                      Cod_Produto As String) As Boolean

        ' True stands for non-numeric codes, for entities with no rows in the Exército table, and
        ' for errors before the product query.
        VerificaProdutoAutorizadoExercito = True

        Try

            If Not IsNumeric(Cod_Entidade) Then
                Exit Function
            End If

            If Not IsNumeric(Cod_Produto) Then
                Exit Function
            End If

            Dim Cont As Double

            'Verificar se existe alguma autorizacao de produto para a entidade
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Autorizados Exército."
            System.Windows.Forms.Application.DoEvents()

            Cont = CInt(Busca_Count("TBL_ENTIDADES_PRODUTOS_EXERCITO", "CD_ENTIDADE = " & Cod_Entidade))

            If Cont > 0 Then

                Dim Rst_x = New ADODB.Recordset
                Dim SQL As String = ""

                'Verificar se o produto esta entre os autorizados
                frm_Principal.st_Status.Text = "Aguarde... Verificando Produto Autorizado Exército."
                System.Windows.Forms.Application.DoEvents()

                With Rst_x
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                SQL = "SELECT CD_MATERIAL FROM DBO.TBL_ENTIDADES_PRODUTOS_EXERCITO" & _
                      " WHERE CD_MATERIAL = " & Cod_Produto & _
                      " AND CD_ENTIDADE = " & Cod_Entidade
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, "", 0, Rst_x, SQL)
                SQL = String.Empty

                If Rst_x.RecordCount > 0 Then
                    VerificaProdutoAutorizadoExercito = True
                Else
                    VerificaProdutoAutorizadoExercito = False
                End If

                Rst_x.Close()
                Rst_x = Nothing

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Returns True without asking when the recalculation method resolves to 0. Otherwise it asks
    ''' the user, with No as the default button, and returns True only on Yes. A non-numeric code is
    ''' passed on as 0.
    ''' </summary>
    Public Function VerificarAutorizacaoRecalculoParcela(ByVal codigoFormaPagamento As String) As Boolean

        If ObterMetodoRecalcularParcelas(If(IsNumeric(codigoFormaPagamento), CInt(codigoFormaPagamento), 0)) = 0 Then Return True

        Return MsgBox("Parcelas serão recalculadas, confirmar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes

    End Function

    ''' <summary>
    ''' Reads VL_FCP_ST of one item: tabela exactly "TBL_ORCAMENTOS" reads the quote items table,
    ''' and any other value reads the order items table. On failure it shows a message and reaches
    ''' the end with no Return, so the caller gets 0.
    ''' </summary>
    Public Function ObterValorFcpItem(tabela As String, idItem As Integer) As Double

        Try

            Dim sql As New StringBuilder

            If tabela = "TBL_ORCAMENTOS" Then
                sql.AppendLine("SELECT VL_FCP_ST FROM TBL_ORCAMENTOS_ITENS")
                sql.AppendLine(String.Format("WHERE CD_ID = {0}", idItem))
            Else
                sql.AppendLine("SELECT VL_FCP_ST FROM TBL_PEDIDOS_ITENS")
                sql.AppendLine(String.Format("WHERE CD_ID = {0}", idItem))
            End If

            Return retornarValorConsulta(Of Double)(sql.ToString, 0, False)

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao buscar o valor de Fcp.", MsgBoxStyle.Information, "Atenção")
        End Try

    End Function

    ''' <summary>
    ''' Reads NR_METODO_RECALCULAR_PARCELAS for the current Variaveis.Codigo_Empresa and
    ''' Codigo_Filial; 0 keeps the installments. A configured 2 stands only if the payment method
    ''' itself has recalculation enabled, and any other value is returned as read. Errors are not
    ''' caught here and reach the caller.
    ''' </summary>
    Public Function ObterMetodoRecalcularParcelas(ByVal codigoFormaPagamento As Integer) As Integer

        Dim sql As New Text.StringBuilder
        'Comportamento padrão - Manter parcela
        Dim metodoRecalcularParcelas As Integer = 0

        sql.AppendLine("SELECT NR_METODO_RECALCULAR_PARCELAS")
        sql.AppendLine("FROM TBL_FINANCEIRO_CONFIGURACOES")
        sql.AppendLine(String.Format("WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa))

        sql.AppendLine(String.Format("    AND CD_FILIAL = {0}", Variaveis.Codigo_Filial))

        metodoRecalcularParcelas = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(sql.ToString)

        'verificar se o método de recálculo está habilitado na forma de pagamento
        If metodoRecalcularParcelas = 2 AndAlso Not RecalcularParcelas(codigoFormaPagamento) Then
            metodoRecalcularParcelas = 0
        End If

        Return metodoRecalcularParcelas

    End Function

    ''' <summary>
    ''' Returns the X_VERIFICA_PARCELAS flag of the payment method, looking only at rows with
    ''' CD_TIPO_PAGAMENTO = 1.
    ''' </summary>
    Public Function RecalcularParcelas(ByVal codigoFormaPagamento As String) As Boolean

        Dim sql As New Text.StringBuilder

        ' A non-numeric code returns False without querying, so only a number is ever placed into
        ' the WHERE clause.
        If Not IsNumeric(codigoFormaPagamento) Then Return False

        sql.AppendLine("SELECT X_VERIFICA_PARCELAS")
        sql.AppendLine("FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO")
        sql.AppendLine(String.Format("WHERE CD_FORMA_PAGAMENTO = {0}", codigoFormaPagamento))
        sql.AppendLine("    AND CD_TIPO_PAGAMENTO = 1")

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(sql.ToString)

    End Function

End Module
