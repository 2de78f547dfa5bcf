' Builds the material requisitions report for the current user. Requisicoes checks the date range
' and turns each filled filter box into SQL conditions. It then empties the user's rows in
' TMP_REQUISICAO, refills them from the product and/or service item views, and calls Relatorio
' when rows were written. FiltroCodigos and FiltroTextos turn a semicolon-separated box into an OR
' group for one column. MontaFiltroOrdensComMaterialConsumo reads the production-order consumption
' view with a condition supplied by the caller and returns extra AND clauses that limit entry and
' item codes to the values found. Rows in the temporary table are keyed by Codigo_Usuario, so the
' delete must run before the inserts and the row check after them.
Imports ADODB

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

#Region "Requisições"
    ''' <summary>
    ''' pra esclarecer algumas coisas, no lançamento de uma ordem de serviço com lançamentos de produção, quando se lança uma entrada de produção no mestre, onde espeficica que material sera produzido, o produto que sera produzido pode ter produtos necessários para sua produçao, como por exemplo se o material a ser produzido for um carro, ele precisara de um pneu, quando se lança nos itens de entrada da ordem de produção o produto a ser produzido, ja esta amarrado a entrada do material que ele exige como necessário a sua produção, favor ver a tela de cadastro de produtos como esta amarrado
    ''' </summary>
    Private Function MontaFiltroOrdensComMaterialConsumo(ByVal filtros As String) As String
        ' Both strings collect comma-separated lists with one value per row, in row order, and
        ' duplicate values are kept.
        Dim itensProducao As String = ""
        Dim itensProduzidos As String = ""
        Dim rs As Recordset
        'pra esclarecer algumas coisas, no lançamento de uma ordem de serviço com lançamentos de produção, quando se lança uma entrada de produção no mestre, onde espeficica que material sera produzido, o produto que sera produzido pode ter produtos necessários para sua produçao, como por exemplo se o material a ser produzido for um carro, ele precisara de um pneu, quando se lança nos itens de entrada da ordem de produção o produto a ser produzido, ja esta amarrado a entrada do material que ele exige como necessário a sua produção, favor ver a tela de cadastro de produtos como esta amarrado 
        rs = New ADODB.Recordset
        rs.ActiveConnection = ConexaoBd.CnBanco
        ' A client-side cursor makes RecordCount a real count, so the check below can rely on it
        ' before looping.
        rs.CursorLocation = CursorLocationEnum.adUseClient
        ' The filtros argument is placed as-is inside parentheses, so the caller must pass a
        ' complete SQL condition.
        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, "SELECT CD_ENTRADA, CD_ITEM_PRODUZIDO FROM DBO.SRE_REL_ORDEM_PRODUCAO_CONSUMO WHERE (" & filtros & ")")
        If rs.RecordCount > 0 Then
            Do While Not rs.EOF
                ' The empty check tells the first value from later ones so no leading comma
                ' appears; rows (10, 5) and (11, 7) give "10,11" and "5,7".
                If Trim(itensProducao) = "" Then
                    itensProducao = rs.Fields("CD_ENTRADA").Value
                Else
                    itensProducao = itensProducao & "," & rs.Fields("CD_ENTRADA").Value
                End If
                If Trim(itensProduzidos) = "" Then
                    itensProduzidos = rs.Fields("CD_ITEM_PRODUZIDO").Value
                Else
                    itensProduzidos = itensProduzidos & "," & rs.Fields("CD_ITEM_PRODUZIDO").Value
                End If
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing
        Dim ret As String
        ret = ""
        ' Each list adds its clause only when it has values, so when no rows match, the result is
        ' "" and adds no restriction instead of an empty IN () list. The "10,11" and "5,7" example
        ' returns " AND CD_ENTRADA IN (10,11)  AND CD_ITEM IN (5,7) ", which starts with AND so it
        ' can be appended to an existing condition.
        If Trim(itensProducao) <> "" Then
            ret = ret & String.Format(" AND CD_ENTRADA IN ({0}) ", itensProducao)
        End If
        If Trim(itensProduzidos) <> "" Then
            ret = ret & String.Format(" AND CD_ITEM IN ({0}) ", itensProduzidos)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Splits on semicolons, trims each piece and parses it as a decimal with the invariant
    ''' culture, allowing only a sign and a decimal point. Any piece that fails throws
    ''' FormatException, which Requisicoes catches and passes to Trata_Erros. "1; 2" for CD_EMPRESA
    ''' gives "(CD_EMPRESA = 1 OR CD_EMPRESA = 2)". An empty piece, as in "1;;2" or a trailing ";",
    ''' fails the parse, and so do thousands separators.
    ''' </summary>
    Private Function FiltroCodigos(ByVal campo As String, ByVal codigos As String) As String
        Dim partes As New System.Collections.Generic.List(Of String)
        For Each codigo As String In codigos.Split(";"c)
            Dim valor As Decimal
            If Not Decimal.TryParse(codigo.Trim(), System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, valor) Then
                Throw New FormatException("Código inválido: " & codigo)
            End If
            ' The parsed value is written back instead of the typed text, so only digits, sign and
            ' point reach the SQL; "007" becomes 7.
            partes.Add(campo & " = " & valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return "(" & String.Join(" OR ", partes) & ")"
    End Function

    ''' <summary>
    ''' Pieces are neither trimmed nor parsed: each is quoted verbatim with embedded single quotes
    ''' doubled, so "A;O'B" gives "(CD_IDENTIFICACAO = 'A' OR CD_IDENTIFICACAO = 'O''B')". Spaces
    ''' around a semicolon stay part of the value, and an empty piece matches ''.
    ''' </summary>
    Private Function FiltroTextos(ByVal campo As String, ByVal textos As String) As String
        Dim partes As New System.Collections.Generic.List(Of String)
        For Each texto As String In textos.Split(";"c)
            partes.Add(campo & " = '" & texto.Replace("'", "''") & "'")
        Next
        Return "(" & String.Join(" OR ", partes) & ")"
    End Function

    Private Sub Requisicoes()
        Try
            ' DoEvents lets the status bar repaint before the slower steps that follow.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each failing box is flagged first and Verifica_ErrorProvider checks them all once
            ' afterwards, so the user sees every problem together.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The order check runs only when both dates parse; equal dates are accepted.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Leaving here comes before Loading_Inicia, so no loading state has been started yet.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            Dim Filtro As String
            Dim Filtrodois As String

            ' Filtro is for the product items view and Filtrodois for the service items view. Both
            ' start with a condition so every later clause can simply begin with AND.
            Filtro = "(CD_REQUISICAO > 0)"
            Filtrodois = "(CD_REQUISICAO > 0)"

            ' Dates are rewritten as yyyy-MM-dd whatever the user's locale, and only the date part
            ' is kept; CONVERT style 102 is SQL Server's ANSI date format.
            Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            Filtrodois = Filtrodois & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' Company, branch and the fields below take a list such as "1;2" whenever they are
            ' not blank.
            If Trim(ed_Empresa.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_EMPRESA", ed_Empresa.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_FILIAL", ed_Filial.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_ENTIDADE", txt_Entidade.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_ENTIDADE", txt_Entidade.Text)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_SUBGRUPO", txt_SubGrupo.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If

            ' The salesperson filter goes only into the product condition; service rows are not
            ' narrowed by it.
            If Trim(txt_Vendedor.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_VENDEDOR", txt_Vendedor.Text)
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_GRUPO", txt_Grupo.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_GRUPO", txt_Grupo.Text)
            End If

            If Trim(txt_Marca.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_MARCA", txt_Marca.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_MARCA", txt_Marca.Text)
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_CLASSIFICACAO", txt_Classificacao.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_CLASSIFICACAO", txt_Classificacao.Text)
            End If

            If Trim(txt_Centro_Custo.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_CENTRO_CUSTO", txt_Centro_Custo.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_CENTRO_CUSTO", txt_Centro_Custo.Text)
            End If

            If Trim(txt_Ordem_Servico.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_ORDEM_SERVICO", txt_Ordem_Servico.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_ORDEM_SERVICO", txt_Ordem_Servico.Text)
            End If

            If Trim(txt_Ordem_Producao.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_ORDEM_PRODUCAO", txt_Ordem_Producao.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_ORDEM_PRODUCAO", txt_Ordem_Producao.Text)
            End If

            ' The product box goes only to Filtro, as CD_MATERIAL, and the service box only to
            ' Filtrodois, as CD_SERVICO. These same two boxes also decide below which inserts run.
            If Trim(txt_Produto.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_MATERIAL", txt_Produto.Text)
            End If

            If Trim(txt_Servico.Text) <> "" Then
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_SERVICO", txt_Servico.Text)
            End If

            If Trim(txt_Status.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_STATUS", txt_Status.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_STATUS", txt_Status.Text)
            End If

            If Trim(txt_Conta_Gerencial.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_CONTA_GERENCIAL", txt_Conta_Gerencial.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_CONTA_GERENCIAL", txt_Conta_Gerencial.Text)
            End If

            If Trim(txt_Obra.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_OBRA", txt_Obra.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_OBRA", txt_Obra.Text)
            End If

            ' The identification code is text, so it goes through FiltroTextos and narrows only
            ' the product rows.
            If Trim(txt_CodIdentificacao.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroTextos("CD_IDENTIFICACAO", txt_CodIdentificacao.Text)
            End If

            If Trim(txt_Pedido.Text) <> "" Then
                Filtro = Filtro & " AND " & FiltroCodigos("CD_PEDIDO", txt_Pedido.Text)
                Filtrodois = Filtrodois & " AND " & FiltroCodigos("CD_PEDIDO", txt_Pedido.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are removed, leaving other users' data in the shared table.
            ' This must run before the inserts, or rows from an earlier run would mix into the
            ' report.
            ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_REQUISICAO WHERE (CD_USUARIO = {0} )", Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
            Application.DoEvents()

            ' With neither box filled, both inserts run. With only a product code, only the
            ' product insert runs, and with only a service code, only the service insert runs.
            ' With both filled, both run, each narrowed by its own code.
            If Trim(txt_Servico.Text) = "" Or Trim(txt_Produto.Text) <> "" Then
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_REQUISICAO(CD_USUARIO, " & _
                                            "        CD_REQUISICAO, CD_VENDEDOR, CD_ENTIDADE, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DT_ENTREGA, DS_REQUISITANTE, " & _
                                            "CD_MATERIAL, CD_ITEM, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " & _
                                            "CD_LOTE, PR_DESCONTO, VL_DESCONTO) " & _
                                            "Select					    " & Codigo_Usuario & ", " & _
                                            "CD_REQUISICAO, CD_VENDEDOR, CD_ENTIDADE, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DT_ENTREGA, DS_REQUISITANTE, " & _
                                            "CD_MATERIAL, CD_ITEM, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " & _
                                            "CD_LOTE, PR_DESCONTO, VL_DESCONTO " & _
                                            "FROM DBO.SRE_REL_REQUISICAO_ITENS " & _
                                            "WHERE (" & Filtro & ")")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Serviços."
            Application.DoEvents()

            If Trim(txt_Produto.Text) = "" Or Trim(txt_Servico.Text) <> "" Then
                ' Service code and description are stored in the CD_MATERIAL and DS_MATERIAL
                ' columns so the report reads both kinds the same way. Lot and discount columns
                ' are not filled by this insert.
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_REQUISICAO(CD_USUARIO, " & _
                                            "        CD_REQUISICAO, CD_VENDEDOR, CD_ENTIDADE, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DT_ENTREGA, DS_REQUISITANTE, " & _
                                            "CD_MATERIAL, CD_ITEM, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL) " & _
                                            "Select					    " & Codigo_Usuario & ", " & _
                                            "CD_REQUISICAO, CD_VENDEDOR, CD_ENTIDADE, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DT_ENTREGA, DS_REQUISITANTE, " & _
                                            "CD_SERVICO,  CD_ITEM,  DS_SERVICO,  DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL " & _
                                            "FROM DBO.SRE_REL_REQUISICAO_SERVICOS " & _
                                            "WHERE (" & Filtrodois & ")")
            End If

            Filtro = String.Empty

            Call Loading_Fim(False)

            ' When Busca_RecordCount returns False the report is skipped and the status text keeps
            ' the last progress message.
            If Not Busca_RecordCount("TMP_REQUISICAO", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio("")
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure, including FormatException from the filter helpers or a database error,
            ' is reported through Trata_Erros with this method's name appended.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
