' Builds the stock boxes of the management dashboard form: grid column layouts chosen by box key,
' and a top-ten stock query with an "OUTROS" remainder for the largest-quantity and largest-value
' boxes. Carregar_Dados_Estoque_Temporaria gets its SQL from Monta_Sql_Estoque by prefixing the
' box name with DS_ABA_FATURAMENTO. It reads SEL_TMP_PAINEL_GERENCIAL_ESTOQUE rows for the current
' user's code and fills the form-level lists Linha_Grid, Eixo_X and Eixo_Y, adding one entry to
' each per row so grid rows and chart points stay aligned. Adicionar_Colunas shapes dataGridView
' for these and other boxes, each matched by its DS_GB_ key, and its caller must pass a column
' count covering every index the matching branch uses.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios.Ferramentas

Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window

Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    '/// BLOCO DE ABAS

    '/// BLOCO DE BOXES - GERENCIAL

    '/// BOXES COMPRAS

    '/// BOXES ESTOQUE

    Private Sub Adicionar_Colunas(ByVal Nr_Colunas As Integer, ByRef Ds_Aba As String)
        ' Sets the column count first so the indexed Columns(n) calls below have columns to
        ' address. An index at or past Nr_Colunas raises ArgumentOutOfRangeException, so PRODUTO
        ' and CIDADES need at least 5 columns. Each block is a separate If rather than ElseIf, so
        ' a key that matches none of them leaves the columns with their default names.
        dataGridView.ColumnCount = Nr_Colunas

        ' The text column at index 1 uses Fill so it takes the remaining width, while the code and
        ' value columns size to their displayed cells; the other blocks set their text column to
        ' Fill in the same way.
        If Ds_Aba = DS_GB_CLIENTE Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Cliente"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor Faturado"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Valor Devolução"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_PRODUTO Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Material"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor Faturado"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Valor Devolução"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(4).Name = "Quantidade"
            dataGridView.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_PRAZOAVISTA Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Descrição"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor Faturado"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Valor Devolução"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_FORMAPGTO Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Descrição"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Valor Devolução"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_MAIOR_VALOR_ESTOQUE Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Descrição"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        ' Column 0 holds the state abbreviation instead of a numeric code.
        If Ds_Aba = DS_GB_ESTADO Then
            dataGridView.Columns(0).Name = "UF"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Descrição"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor Faturado"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Valor Devolução"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        ' Five columns here, with UF placed between the city name and the values; UF keeps the
        ' grid's default sizing because no AutoSizeMode is set for it.
        If Ds_Aba = DS_GB_CIDADES Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Cidade"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "UF"
            dataGridView.Columns(3).Name = "Valor Faturado"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(4).Name = "Valor Devolução"
            dataGridView.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        ' Five summary boxes share a two-column layout, with the description filling the width and
        ' the value beside it, so a Nr_Colunas of 2 is enough for them.
        If Ds_Aba = DS_GB_CONTASARECEBER Or Ds_Aba = DS_GB_CONTASAPAGAR Or Ds_Aba = DS_GB_PRAZOMEDIORECEBIMENTO Or Ds_Aba = DS_GB_PRAZOMEDIOPAGAMENTO Or Ds_Aba = DS_GB_PRAZO_MEDIO_ESTOCAGEM Then
            dataGridView.Columns(0).Name = "Descrição"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(1).Name = "Valor"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_BOLETOSEMITIDOS Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Convênio"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Quantidade de Boletos"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Valor Boletos"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_CHEQUESRECEBIDOS Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Banco"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor total" & vbTab
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_CHEQUESEMITIDOS Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Banco"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor total"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        ' The supplier and product purchase rankings share one layout under a generic Nome column.
        If Ds_Aba = DS_GB_FORNECEDOR_MAIS_COMPRAS Or Ds_Aba = DS_GB_PRODUTOS_MAIS_COMPRAS Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Nome"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Valor Comprado"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_MAIOR_QUANTIDADE_ESTOQUE Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Descrição"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Quantidade"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If

        If Ds_Aba = DS_GB_VENDEDORES Then
            dataGridView.Columns(0).Name = "Código"
            dataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(1).Name = "Vendedor"
            dataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dataGridView.Columns(2).Name = "Qtde. Vendas"
            dataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            dataGridView.Columns(3).Name = "Total Vendas"
            dataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        End If
    End Sub

    ''' <summary>
    ''' Returns the TOP 10 query for the stock box whose combined key is DS_ABA_FATURAMENTO followed
    ''' by its DS_GB_ constant, or an empty string when no key matches. Rows are restricted to
    ''' CD_USUARIO equal to Variaveis.Codigo_Usuario.
    ''' </summary>
    Private Function Monta_Sql_Estoque(ByRef Ds_Descricao As String, ByRef dataPesquisa As String) As String
        Dim Ds_Sql As String = String.Empty

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_MAIOR_QUANTIDADE_ESTOQUE Then
            Ds_Sql = "SELECT TOP 10 CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE_DISPONIVEL FROM DBO.SEL_TMP_PAINEL_GERENCIAL_ESTOQUE WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " ORDER BY NR_QUANTIDADE_DISPONIVEL DESC"
        End If

        ' The value ranking is computed in SQL as quantity times average cost and leaves out rows
        ' with zero or negative quantity; for example, 40 units at 12.50 rank as 500.
        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_MAIOR_VALOR_ESTOQUE Then
            Ds_Sql = "SELECT TOP 10 CD_MATERIAL, DS_MATERIAL, (NR_QUANTIDADE_DISPONIVEL * VL_CUSTO_MEDIO) AS VL_TOTAL_CUSTO FROM DBO.SEL_TMP_PAINEL_GERENCIAL_ESTOQUE WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND NR_QUANTIDADE_DISPONIVEL > 0 ORDER BY VL_TOTAL_CUSTO DESC"
        End If

        Return Ds_Sql
    End Function

    ''' <summary>
    ''' Loads one stock box into Linha_Grid, Eixo_X and Eixo_Y, replacing whatever an earlier box
    ''' left there, and appends an OUTROS entry for stock outside the top ten. Ds_Box must be
    ''' DS_GB_MAIOR_QUANTIDADE_ESTOQUE or DS_GB_MAIOR_VALOR_ESTOQUE; any other value gets an empty
    ''' SQL string from Monta_Sql_Estoque.
    ''' </summary>
    Private Sub Carregar_Dados_Estoque_Temporaria(ByRef Ds_Box As String)
        Dim Dt_Pesquisa As Date
        Dim Rs_Dados As ADODB.Recordset

        Funcoes.Atualizar_Menu_Status("Agrupando dados de " & Ds_Box)

        ' The position date is the filter's final date, clamped to Now when it lies in the future,
        ' so a final date of tomorrow yields the current moment. CDate raises on text it cannot
        ' read, and this line sits before the Try, so that error reaches the caller instead of
        ' Trata_Erros.
        If CDate(txt_DtFinal.Text).CompareTo(Now) <= 0 Then
            Dt_Pesquisa = CDate(txt_DtFinal.Text)
        Else
            Dt_Pesquisa = Now
        End If

        Rs_Dados = New ADODB.Recordset

        Try
            Dim Ds_Sql As String = String.Empty
            ' The three lists are recreated on every call, so they hold only this box's data.
            ' Because they are form-level fields, rows added before a failure stay in them when
            ' the Catch runs.
            Linha_Grid = New List(Of String())
            Eixo_X = New List(Of String())
            Eixo_Y = New List(Of Double())
            Dim Linha As String()
            Dim Ds_Codigos As String = String.Empty
            Dim Ds_Campo As String = String.Empty

            With Rs_Dados
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' check below relies on; with a server-side cursor ADO can return -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Ds_Sql = Monta_Sql_Estoque(DS_ABA_FATURAMENTO & Ds_Box, Dt_Pesquisa)

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Dados, Ds_Sql)
                Ds_Sql = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        If Ds_Box = DS_GB_MAIOR_QUANTIDADE_ESTOQUE Then
                            Linha = New String() {CStr(.Fields("CD_MATERIAL").Value), CStr(.Fields("DS_MATERIAL").Value), Format(.Fields("NR_QUANTIDADE_DISPONIVEL").Value, "standard")}
                            Linha_Grid.Add(Linha)

                            ' Chart labels cut the trimmed description to 18 characters and append
                            ' the material code. A 28-character name such as PARAFUSO SEXTAVADO
                            ' INOX 10MM with code 123 becomes PARAFUSO SEXTAVADO-123, while
                            ' shorter names are used untrimmed.
                            If Trim(CStr(.Fields("DS_MATERIAL").Value)).Length > 18 Then
                                Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_MATERIAL").Value)).Substring(0, 18) & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value))})
                            Else
                                Eixo_X.Add(New String() {CStr(.Fields("DS_MATERIAL").Value & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value)))})
                            End If

                            ' The value passes through Format with "standard" and back through
                            ' CDbl, so the chart point is rounded to two decimals; for example,
                            ' 1234.567 becomes 1234.57. Parsing relies on the current culture
                            ' reading back its own formatted number.
                            Eixo_Y.Add(New Double() {CDbl(Format(.Fields("NR_QUANTIDADE_DISPONIVEL").Value, "standard"))})

                            ' Ds_Codigos collects the listed codes as a comma-separated list, such
                            ' as 5, 9, 14, for the NOT IN filter of the OUTROS total. Ds_Campo is
                            ' set only when a row was read, so an empty result skips that step.
                            If Trim(Ds_Codigos) <> "" Then
                                Ds_Codigos &= ", "
                            End If
                            Ds_Codigos = Ds_Codigos & .Fields("CD_MATERIAL").Value
                            Ds_Campo = "CD_MATERIAL"
                        End If

                        If Ds_Box = DS_GB_MAIOR_VALOR_ESTOQUE Then
                            ' The grid shows the cost total with an R$ prefix, but the chart
                            ' receives the bare number.
                            Linha = New String() {CStr(.Fields("CD_MATERIAL").Value), CStr(.Fields("DS_MATERIAL").Value), "R$ " & Format(.Fields("VL_TOTAL_CUSTO").Value, "standard")}
                            Linha_Grid.Add(Linha)

                            If Trim(CStr(.Fields("DS_MATERIAL").Value)).Length > 18 Then
                                Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_MATERIAL").Value)).Substring(0, 18) & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value))})
                            Else
                                Eixo_X.Add(New String() {CStr(.Fields("DS_MATERIAL").Value & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value)))})
                            End If

                            Eixo_Y.Add(New Double() {CDbl(Format(.Fields("VL_TOTAL_CUSTO").Value, "standard"))})

                            If Trim(Ds_Codigos) <> "" Then
                                Ds_Codigos &= ", "
                            End If
                            Ds_Codigos = Ds_Codigos & .Fields("CD_MATERIAL").Value
                            Ds_Campo = "CD_MATERIAL"
                        End If

                        .MoveNext()
                    Loop
                End If

                Rs_Dados.Close()
                Rs_Dados = Nothing
            End With

            ' This runs only when at least one row was listed, because an empty Ds_Codigos would
            ' produce NOT IN (), which SQL Server rejects.
            If Trim(Ds_Campo) <> "" Then
                Dim Vl_Outros As String = String.Empty

                If Ds_Box = DS_GB_MAIOR_QUANTIDADE_ESTOQUE Then
                    ' The remainder sums the same measure over this user's rows whose code is not
                    ' among the listed ones and whose DT_POSICAO matches the clamped search date,
                    ' sent as yyyy-MM-dd.
                    Vl_Outros = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_QUANTIDADE_DISPONIVEL", "SEL_TMP_PAINEL_GERENCIAL_ESTOQUE", "CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND " & Ds_Campo & " NOT IN(" & Ds_Codigos & ") AND DT_POSICAO = CONVERT(DATETIME, '" & Format(Dt_Pesquisa, "yyyy-MM-dd") & "', 102)", "SUM(NR_QUANTIDADE_DISPONIVEL)", "")
                End If

                If Ds_Box = DS_GB_MAIOR_VALOR_ESTOQUE Then
                    Vl_Outros = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_TOTAL_CUSTO", "SEL_TMP_PAINEL_GERENCIAL_ESTOQUE", "CD_USUARIO = " & Variaveis.Codigo_Usuario & " And " & Ds_Campo & " Not In(" & Ds_Codigos & ") And DT_POSICAO = Convert(DateTime, '" & Format(Dt_Pesquisa, "yyyy-MM-dd") & "', 102)", "SUM(NR_QUANTIDADE_DISPONIVEL * VL_CUSTO_MEDIO)", "")
                End If

                ' A result that IsNumeric rejects adds no OUTROS row. Otherwise the remainder goes
                ' into the grid with code 0 and into the chart as one more point, keeping the
                ' three lists the same length.
                If IsNumeric(Vl_Outros) Then
                    Linha = New String() {CStr(0), "OUTROS", CStr(IIf(Ds_Box = DS_GB_MAIOR_VALOR_ESTOQUE, "R$", "") & Format(Vl_Outros, "standard"))}
                    Linha_Grid.Add(Linha)
                    Eixo_X.Add(New String() {"OUTROS"})
                    Eixo_Y.Add(New Double() {CDbl(Format(Vl_Outros, "standard"))})
                End If
            End If

        Catch ex As Exception
            ' Closes the recordset before reporting the error with this method's name, so a
            ' failure in the middle of the loop does not leave it open.
            Fechar_Recordset(Rs_Dados)
            Rs_Dados = Nothing
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
