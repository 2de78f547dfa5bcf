' Keeps a service order's data in step with the database, using the order number shown in
' lbl_Cod.Text. One routine recomputes each item's raw-material cost from its linked raw-material
' rows and writes it back. Two functions together build, but do not run, an INSERT ... SELECT that
' copies the order into a quote. A last routine fills a material's CME code and description from
' the first of three sources that holds a numeric code, choosing between the DUF and FUF columns
' by Verifica_UF_Filial_Entidade.
Imports System.Text

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each item of the order, sums VL_UNITARIO * NR_QUANTIDADE_CONVERTIDA over the
    ''' raw-material rows whose CD_ITEM_VINCULADO is that item and stores the total in
    ''' VL_CUSTO_MATERIA_PRIMA. Example: linked rows 2.5 x 4 and 1 x 3 give 13.
    ''' </summary>
    Private Sub AtualizarCustoMedio()
        Dim itens = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery($"SELECT CD_ORDEM, CD_ITEM, CD_MATERIAL FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = {lbl_Cod.Text}")
        ' When the item query returns Nothing, no item is updated and GravarMD5 is not called.
        If Not IsNothing(itens) Then
            For Each item In itens
                Sum_Campo_Tabela("(VL_UNITARIO * NR_QUANTIDADE_CONVERTIDA)", "TBL_ORDEM_SERVICO_MATERIA_PRIMA", $"CD_ORDEM = {lbl_Cod.Text} AND CD_ITEM_VINCULADO = {item.CD_ITEM}")
                Dim retorno = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Double)($"SELECT SUM(VL_UNITARIO * NR_QUANTIDADE_CONVERTIDA) FROM TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = {lbl_Cod.Text} AND CD_ITEM_VINCULADO = {item.CD_ITEM}")
                ' The Double is turned into text by the current culture, so under a comma-decimal
                ' locale 13.5 appears as "13,5". Replacing the comma gives "13.5", which SQL reads
                ' as a single number.
                Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE TBL_ORDEM_SERVICO_ITENS SET VL_CUSTO_MATERIA_PRIMA = {Replace(retorno, ",", ".")} WHERE CD_ORDEM = {lbl_Cod.Text} AND CD_ITEM = {item.CD_ITEM}")
                ' Runs once per item, right after that item's cost is written, with the order code
                ' and item code.
                Atualiza_Registro_D4(lbl_Cod.Text, item.CD_ITEM, "ORDEM_SERVICO_ITEM", True, 1)
            Next
            ' Runs once after the loop, over every item row of the order, so it sees all the costs
            ' just written.
            GravarMD5($"CD_ORDEM = {lbl_Cod.Text}", "TBL_ORDEM_SERVICO_ITENS", "")
        End If
    End Sub

    ''' <summary>
    ''' Returns the SQL text only; the caller must run it. The 27 target columns match the 27
    ''' expressions of ObterOrdemServico by position. Adding, removing or reordering a column here
    ''' needs the same change there, or values land in the wrong columns.
    ''' </summary>
    Private Function InserirOrcamento(codigoStatusPadrao As String) As String
        Dim sql = New StringBuilder

        sql.AppendLine("INSERT INTO dbo.TBL_ORCAMENTOS")
        sql.AppendLine("     (CD_EMPRESA, ")
        sql.AppendLine("     CD_FILIAL, ")
        sql.AppendLine("     CD_STATUS, ")
        sql.AppendLine("     CD_ENTIDADE, ")
        sql.AppendLine("     CD_FORMA_PAGAMENTO, ")
        sql.AppendLine("     CD_CARTEIRA, ")
        sql.AppendLine("     CD_FRETE, ")
        sql.AppendLine("     CD_STATUS_SITUACAO, ")
        sql.AppendLine("     CD_VENDEDOR, ")
        sql.AppendLine("     CD_USUARIO, ")
        sql.AppendLine("     CD_USUARIOAT, ")
        sql.AppendLine("     DS_IMPOSTOS, ")
        sql.AppendLine("     DS_CABECALHO, ")
        sql.AppendLine("     DS_OBS, ")
        sql.AppendLine("     DS_VALIDADE, ")
        sql.AppendLine("     DT_CADASTRO, ")
        sql.AppendLine("     DT_ATUALIZACAO, ")
        sql.AppendLine("     DT_EMISSAO, ")
        sql.AppendLine("     DT_ENTREGA, ")
        sql.AppendLine("     VL_DESCONTO, ")
        sql.AppendLine("     VL_TOTAL, ")
        sql.AppendLine("     NR_ITENS, ")
        sql.AppendLine("     DS_ENTIDADE_DIGITADA, ")
        sql.AppendLine("     CD_ORDEM_SERVICO, ")
        sql.AppendLine("     CD_TABELA_PRECO, ")
        sql.AppendLine("     CD_MOEDA, ")
        sql.AppendLine("     VL_COTACAO )")
        ' The SELECT supplies the values, so one quote row is inserted for each row of
        ' SEL_ORDEM_SERVICO that matches the order.
        sql.AppendLine(ObterOrdemServico(codigoStatusPadrao))

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Builds the SELECT half of the quote insert. Besides copied order columns, it fills CD_STATUS
    ''' from the argument, CD_FRETE with 1, DS_IMPOSTOS with 'Inclusos', DS_VALIDADE with '10 Dias'
    ''' and both record dates with GETDATE(). CD_CLIENTE maps to CD_ENTIDADE, DS_OBS_INTERNA to
    ''' DS_CABECALHO, DS_CLIENTE to DS_ENTIDADE_DIGITADA and CD_ORDEM to CD_ORDEM_SERVICO.
    ''' </summary>
    Private Function ObterOrdemServico(codigoStatusPadrao As String) As String
        Dim sqlOrdemServico As StringBuilder = New StringBuilder()
        sqlOrdemServico.AppendLine("SELECT")
        sqlOrdemServico.AppendLine("   CD_EMPRESA,")
        sqlOrdemServico.AppendLine("   CD_FILIAL,")
        ' The argument is pasted in as SQL text with no quotes, so a code "3" becomes the literal
        ' 3.
        sqlOrdemServico.AppendLine($"  {codigoStatusPadrao},")
        sqlOrdemServico.AppendLine("   CD_CLIENTE,")
        sqlOrdemServico.AppendLine("   CD_FORMA_PAGAMENTO,")
        sqlOrdemServico.AppendLine("   CD_CARTEIRA,")
        sqlOrdemServico.AppendLine("   1,")
        sqlOrdemServico.AppendLine("   CD_STATUS_SITUACAO,")
        sqlOrdemServico.AppendLine("   CD_VENDEDOR,")
        sqlOrdemServico.AppendLine("   CD_USUARIO,")
        sqlOrdemServico.AppendLine("   CD_USUARIOAT,")
        sqlOrdemServico.AppendLine("   'Inclusos',")
        sqlOrdemServico.AppendLine("   DS_OBS_INTERNA,")
        sqlOrdemServico.AppendLine("   DS_OBS,")
        sqlOrdemServico.AppendLine("   '10 Dias',")
        sqlOrdemServico.AppendLine("   GETDATE(),")
        sqlOrdemServico.AppendLine("   GETDATE(),")
        ' DT_EMISSAO and then DT_ENTREGA both get the server login date as quoted six-digit yyMMdd
        ' text, not GETDATE().
        sqlOrdemServico.AppendLine($"  '{Format(CDate(Dt_Servidor_Login), "yyMMdd")}',")
        sqlOrdemServico.AppendLine($"  '{Format(CDate(Dt_Servidor_Login), "yyMMdd")}',")
        sqlOrdemServico.AppendLine("  VL_DESCONTO,")
        sqlOrdemServico.AppendLine("  VL_TOTAL,")
        sqlOrdemServico.AppendLine("  NR_ITENS,")
        sqlOrdemServico.AppendLine("  DS_CLIENTE,")
        sqlOrdemServico.AppendLine("  CD_ORDEM,")
        sqlOrdemServico.AppendLine("  CD_TABELA_PRECO,")
        sqlOrdemServico.AppendLine("  CD_MOEDA,")
        sqlOrdemServico.AppendLine("  VL_COTACAO")
        sqlOrdemServico.AppendLine("FROM dbo.SEL_ORDEM_SERVICO")
        ' Limits the copy to the order currently shown.
        sqlOrdemServico.AppendLine($"  WHERE CD_ORDEM = {lbl_Cod.Text}")

        Return sqlOrdemServico.ToString()
    End Function


    ''' <summary>
    ''' Fills the ByRef Cod_CME and Ds_CME from the first source whose selected column is numeric.
    ''' It tries the company/branch view, then the material's own row, then the material's subgroup.
    ''' A True result from Verifica_UF_Filial_Entidade selects the DUF columns and False the FUF
    ''' columns. If no source yields a numeric code, both arguments keep the values the caller
    ''' passed.
    ''' </summary>
    Private Sub Busca_Natureza(Cod_Servico As Long, ByRef Cod_CME As String, ByRef Ds_CME As String)
        Dim Rst As New ADODB.Recordset
        Try
            If Not IsNumeric(Cod_Servico) Then Exit Sub
            Dim Sql As String = ""
            Dim Rst0 As ADODB.Recordset
            Dim Rst1 As ADODB.Recordset

            With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' This view is the only source that also returns the descriptions directly, so it
                ' needs no lookup in TBL_CME.
                Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & Cod_Servico & " AND CD_EMPRESA = " & Codigo_Empresa & "AND CD_FILIAL = " & Codigo_Filial

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                ' A row whose selected column is not numeric does not try the other column;
                ' control falls through to the next source.
                If .RecordCount > 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text) Then
                        If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                            Cod_CME = .Fields("CD_CME_DUF").Value
                            Ds_CME = .Fields("DS_CME_DUF").Value
                            txt_DescCampo = ""
                            .Close()
                            Rst = Nothing
                            Exit Sub
                        End If
                    Else
                        If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                            Cod_CME = .Fields("CD_CME_FUF").Value
                            Ds_CME = .Fields("DS_CME_FUF").Value
                            txt_DescCampo = ""
                            .Close()
                            Rst = Nothing
                            Exit Sub
                        End If
                    End If
                End If
                ' Closes the first recordset when no code was found in it, before the second query
                ' runs.
                If .State <> ADODB.ObjectStateEnum.adStateClosed Then .Close()

            End With

            ' Second source: the codes stored on the material itself. The description is then read
            ' from TBL_CME by the code found.
            Rst0 = New ADODB.Recordset

            With Rst0

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Servico & ""

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst0, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text) Then
                        If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                            Cod_CME = .Fields("CD_CME_DUF").Value
                            Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                            .Close()
                            Rst0 = Nothing
                            Exit Sub
                        End If
                    Else
                        If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                            Cod_CME = .Fields("CD_CME_FUF").Value
                            Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                            .Close()
                            Rst0 = Nothing
                            Exit Sub
                        End If
                    End If
                End If

            End With

            ' Third source: the codes of the material's subgroup, reached by joining on
            ' CD_SUBGRUPO.
            Rst1 = New ADODB.Recordset

            With Rst1

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF " &
                      "FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = " &
                                            "dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & Cod_Servico & ""

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst1, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text) Then
                        If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                            Cod_CME = .Fields("CD_CME_DUF").Value
                            Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                            .Close()
                            Rst1 = Nothing
                            Exit Sub
                        End If
                    Else
                        If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                            Cod_CME = .Fields("CD_CME_FUF").Value
                            Ds_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                            .Close()
                            Rst1 = Nothing
                            Exit Sub
                        End If
                    End If
                End If

            End With

        Catch ex As Exception
            ' Errors go to Trata_Erros with the method name. Any value already assigned to Cod_CME
            ' or Ds_CME stays.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on every exit, including the early Exit Sub returns, where Rst has already been
            ' set to Nothing.
            Fechar_Recordset(Rst)
        End Try
    End Sub

End Class
