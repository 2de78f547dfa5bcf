' Builds and runs a lookup query for a generic three-column search form, choosing the table or
' view, the filter and the column mapping from the name of the form that opened the search.
' Pesquisar validates the typed text and walks one large Select Case keyed on that caller name. In
' each branch it builds a WHERE body from a fixed scope condition plus the field chosen in
' cmb_Campos and the match mode chosen in cmb_Metodo. The finished SELECT and its source name go
' to Procedures.Set_Data_Pesquisa, and the resulting DataSet table is bound through a new
' BindingSource to both the grid and the navigator bar. Two small helpers turn typed text into SQL
' literals, one for quoted text and one for whole numbers. Several branches also read controls on
' other forms and session values for company, branch and user, so those must already hold data
' when such a caller searches.
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports Mivorio.Funcoes
Imports Mivorio.Procedures
Imports Mivorio.Variaveis
Imports LinqToDB.Common
Imports dalroLor.DTO
Imports Mivorio.Empresarial.Negocios.DTO
Imports Mivorio.Empresarial.Repositorio.Usuarios

Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one search per call. Any exception raised inside lands in the single Catch at the end
    ''' and is reported through Trata_Erros instead of reaching the event handler that called this
    ''' method. That includes parse failures from Numero_Sql, CDate or Integer.Parse, a missing
    ''' hyphen in the attachment combo, and database errors.
    ''' </summary>
    Private Sub Pesquisar()

        Try

            ' An empty caller name falls back to frm_Nome, so a search opened without setting
            ' frm_Chamou still reaches a branch if frm_Nome matches one of the Case labels below.
            ' If neither name matches a label, Sql_Geral stays empty and the method returns before
            ' any query is sent.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' Sql_Geral names the table or view a branch reads. It also marks that some branch
            ' matched, is handed to Set_Data_Pesquisa, and is later used as the key into
            ' ds.Tables. Its value must therefore equal the name under which the result table is
            ' stored in ds.
            Dim Sql_Geral As String = ""
            ' Sql_Filtro holds only the body of the WHERE clause. Most branches seed it with a
            ' scope condition, such as a key greater than zero or a company code, and then append
            ' AND terms for the chosen field.
            Dim Sql_Filtro As String = ""
            ' Sql_Pesquisa is the complete SELECT that each branch builds from Sql_Filtro. Each
            ' branch aliases its first three display columns as DS_CAMPO_HUM, DS_CAMPO_DOIS and
            ' DS_CAMPO_TRES, giving every result set the same column names for the grid to bind
            ' to, whatever the source table.
            Dim Sql_Pesquisa As String = ""
            ' A fresh DataSet and BindingSource are created on every call. The previous results
            ' are replaced when the new BindingSource is assigned to the grid and navigator below,
            ' not merged with the new rows.
            Dim ds As New Data.DataSet
            Dim bs As New BindingSource

            'VALIDACAO
            If Not Funcoes.Get_Texto_Pesquisa(txt_Texto, False) Then Return
            '   ---------------------------------------------------------' para validar entrada de dados e se necessario alguma formatacao ou regras de negocio

            Select Case frm_Chamou

                ' Import-declaration additions are restricted to the note number currently in
                ' ed_Nota on the declaration-addition form, inserted directly into the filter, so
                ' that form is expected to hold a note number. Only field index 0, the addition
                ' id, is searchable here, and cmb_Metodo plays no part in this branch.
                Case "frm_Outras_Notas_Copia_Declaracao_Adicao"

                    Sql_Filtro = " (CD_NOTA = " & frm_Outras_Notas_Copia_Declaracao_Adicao.ed_Nota.Text & ") "
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                ' Numero_Sql reparses the text as a Long, so typing 0042 yields
                                ' (CD_ID =42). Typing letters throws a FormatException that ends
                                ' the search in the Catch.
                                Sql_Filtro += " AND (CD_ID =" & Numero_Sql(txt_Texto.Text) & ")"
                        End Select
                    End If

                    ' NR_ADICAO_SEQUENCIAL and CD_FABRICANTE come back without a DS_CAMPO alias.
                    ' They are still columns of the bound table, next to the three display
                    ' columns.
                    Sql_Pesquisa = "SELECT CD_ID AS DS_CAMPO_HUM, CD_ITEM_NF AS DS_CAMPO_DOIS, NR_ADICAO AS DS_CAMPO_TRES, " _
                                 & "NR_ADICAO_SEQUENCIAL, " _
                                 & "CD_FABRICANTE " _
                                 & "FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES " _
                                 & "WHERE (" & Sql_Filtro & ") " _
                                 & "ORDER BY CD_ID"
                    Sql_Geral = "DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES"

                ' Unlike most branches, Sql_Filtro starts empty here. With text typed and field 0
                ' chosen, the filter becomes (CD_ID =n). With the box empty it becomes CD_ID > 0,
                ' so the WHERE clause still has a condition and lists every row.
                Case "frm_Receita_Realizar"

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " (CD_ID =" & Numero_Sql(txt_Texto.Text) & ")"
                        End Select
                    Else
                        Sql_Filtro += " CD_ID > 0 "
                    End If

                    Sql_Pesquisa = "SELECT CD_ID AS DS_CAMPO_HUM, DS_FILIAL AS DS_CAMPO_DOIS, CD_CENTRO_CUSTO AS DS_CAMPO_TRES FROM DBO.SEL_RECEITA_REALIZAR" _
                                 & " WHERE (" & Sql_Filtro & ") ORDER BY CD_ID"
                    Sql_Geral = "DBO.SEL_RECEITA_REALIZAR"

                ' Follows the same scheme as the realizable-revenue branch above but reads
                ' DBO.SEL_CUSTOS_ORCADOS. The selected columns and aliases are identical, so the
                ' grid shows the same three kinds of values for both sources.
                Case "frm_Custos_Orcados"

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " (CD_ID =" & Numero_Sql(txt_Texto.Text) & ")"
                        End Select
                    Else
                        Sql_Filtro += " CD_ID > 0 "
                    End If

                    Sql_Pesquisa = "SELECT CD_ID AS DS_CAMPO_HUM, DS_FILIAL AS DS_CAMPO_DOIS, CD_CENTRO_CUSTO AS DS_CAMPO_TRES FROM DBO.SEL_CUSTOS_ORCADOS" _
                                 & " WHERE (" & Sql_Filtro & ") ORDER BY CD_ID"
                    Sql_Geral = "DBO.SEL_CUSTOS_ORCADOS"

                ' Accounting-period settings can be searched by id, company name, branch name,
                ' start day or end day. Fields 3 and 4 compare whole dates instead of using LIKE,
                ' so cmb_Metodo has no effect on them.
                Case "frm_Configuracoes_Periodo_Contabil"

                    Sql_Filtro = "(CD_ID > 0) "
                    ' A cmb_Campos index with no matching Case appends nothing. The search then
                    ' returns every row the scope condition (CD_ID > 0) and the later user scoping
                    ' allow.
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ID =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                ' cmb_Metodo index 0 builds a prefix match such as DS_EMPRESA Like
                                ' 'abc%'. Any other index builds a contains match, Like '%abc%'.
                                ' Every LIKE branch in this method follows the same pattern.
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_EMPRESA Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_EMPRESA Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 3
                                ' Format_Data checks and normalizes the typed date in the text box
                                ' itself, and a False result aborts the search without a query.
                                ' CDate then reads the text and Format writes it as yyyy-MM-dd,
                                ' which CONVERT with style 102 turns into a DATETIME. The SQL
                                ' literal therefore always has year-month-day order, whatever
                                ' layout the user typed.
                                If Not Funcoes.Format_Data(txt_Texto, txt_Texto.Text) Then Return
                                Sql_Filtro += " AND DT_INICIO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                            Case 4
                                If Not Funcoes.Format_Data(txt_Texto, txt_Texto.Text) Then Return
                                Sql_Filtro += " AND DT_FIM = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                        End Select
                    End If

                    ' The current user is loaded through the repository on every search in this
                    ' branch, with Variaveis.Codigo_Usuario parsed by Integer.Parse. A non-numeric
                    ' code throws and is reported by the Catch. Only the Administrador flag of the
                    ' returned user is used.
                    Dim usuarioAdministrador = New UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario)).Administrador

                    ' Non-administrators see only periods of the session's company and branch,
                    ' while administrators keep the unscoped filter. The clause is appended after
                    ' the field condition, so both apply together.
                    If Not usuarioAdministrador Then
                        Sql_Filtro += $" AND CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}"
                    End If

                    ' X_PERIODO_FECHADO_EXTENSO, DT_INICIO and DT_FIM are returned unaliased
                    ' beside the three display columns.
                    Sql_Pesquisa = "SELECT CD_ID AS DS_CAMPO_HUM, DS_EMPRESA AS DS_CAMPO_DOIS, DS_FILIAL AS DS_CAMPO_TRES, " _
                                 & "X_PERIODO_FECHADO_EXTENSO, DT_INICIO, DT_FIM " _
                                 & "FROM DBO.SEL_CONFIGURACOES_PERIODO_CONTABIL " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_ID"
                    Sql_Geral = "DBO.SEL_CONFIGURACOES_PERIODO_CONTABIL"

                ' Two freight-table callers share this branch and get identical queries. The
                ' search covers the freight code, the table description and the carrier name, each
                ' shown in the same order as the display columns.
                Case "frm_Tabela_Frete_PedidoWeb", "frm_Entidades_Tabela_Frete_Vinculadas"

                    Sql_Filtro = "(CD_FRETE > 0) "
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_FRETE =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_TABELA_FRETE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_TABELA_FRETE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_TRANSPORTADOR Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_TRANSPORTADOR Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_FRETE AS DS_CAMPO_HUM, DS_TABELA_FRETE AS DS_CAMPO_DOIS, DS_TRANSPORTADOR AS DS_CAMPO_TRES " _
                                    & "FROM DBO.SEL_TABELA_FRETE " _
                                    & "WHERE (" & Sql_Filtro & ") ORDER BY CD_FRETE"
                    Sql_Geral = "DBO.SEL_TABELA_FRETE"

                ' Every caller listed here searches warehouses in the same table. This label list
                ' alone routes a form to this branch, so a warehouse lookup from a form whose name
                ' is absent reaches no branch and runs no query.
                Case "frm_Materiais_Almoxarifado", "frm_Notas_Faturamento_Simplificado_Almoxarifado", "frm_Pedidos_Configuracoes_Almoxarifado",
                    "frm_Pedidos_Balcao_Almoxarifado", "frm_Pedidos_Rapido_Almoxarifado", "frm_Importar_NFe_Almoxarifado", "frm_Importar_CTe_Almoxarifado",
                    "frm_Materiais_Ficha_Tecnica_Almoxarifado", "frm_Importar_NFe_NotaFiscal_Entrada_Almoxarifado", "frm_Importar_NFe_Outras_Notas_Almoxarifado",
                    "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Saida", "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Entrada",
                    "frm_Consulta_Estoque_Almoxarifado", "frm_Rel_Materiais_Almoxarifado", "frm_Materiais_Contagem_Estoque_Itens_Almoxarifado",
                    "frm_Filial_Almoxarifado", "frm_Fracionamento_Saida_Almoxarifado", "frm_Fracionamento_Entrada_Almoxarifado",
                    "frm_Ordem_Producao_Produto_Produzido_Almoxarifado", "frm_Ordem_Producao_Consumo_Almoxarifado", "frm_Pedidos_Itens_Almoxarifado",
                    "frm_Orcamentos_Itens_Almoxarifado", "frm_Requisicao_Itens_Almoxarifado", "frm_NotaFiscal_Entrada_Itens_Almoxarifado",
                    "frm_Notas_Faturamento_Itens_Almoxarifado", "frm_Outras_Notas_Itens_Almoxarifado", "frm_Outras_Notas_Itens_Almoxarifado_Destino",
                    "frm_Vendedor_Almoxarifado", "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Almoxarifado",
                    "frmTransferenciaAlmoxarifado_Saida", "frmTransferenciaAlmoxarifado_Entrada", "DeclaracaoImportacaoImportarView_Grid", "frm_Ordem_Servico_Materia_Prima_Almoxarifado",
                    "frm_Ordem_Servico_Produtos_Almoxarifado"

                    ' The destination variant of the other-notes item form sees warehouses of
                    ' every branch in the session's company. All other callers in this list are
                    ' limited to both the session's company and its branch. With company 1 and
                    ' branch 2, for example, the general filter reads (CD_ALMOXARIFADO > 0) AND
                    ' (CD_EMPRESA = 1) AND (CD_FILIAL = 2).
                    If frm_Chamou = "frm_Outras_Notas_Itens_Almoxarifado_Destino" Then
                        Sql_Filtro = "(CD_ALMOXARIFADO > 0) AND " &
                                 "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    Else
                        Sql_Filtro = "(CD_ALMOXARIFADO > 0) AND " &
                                 "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " &
                                 "(CD_FILIAL = " & Variaveis.Codigo_Filial & ")"
                    End If

                    If Trim(txt_Texto.Text) <> "" Then

                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ALMOXARIFADO =" & Numero_Sql(txt_Texto.Text) & ")"

                            ' Field 1 matches DS_OBS, shown as DS_CAMPO_TRES, and field 2 matches
                            ' DS_ALMOXARIFADO, shown as DS_CAMPO_DOIS. The combo order therefore
                            ' does not follow the grid's column order.
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If

                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_ALMOXARIFADO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_ALMOXARIFADO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select

                    End If

                    ' The result of MontarSqlPermissoesAlmoxarifado is spliced in right after the
                    ' filter and before the closing parenthesis of the WHERE clause. Whatever it
                    ' returns must be empty or continue the boolean expression already built.
                    ' X_PERMITE_VENDER is returned as an extra unaliased column.
                    Sql_Pesquisa = $"SELECT CD_ALMOXARIFADO AS DS_CAMPO_HUM, DS_ALMOXARIFADO AS DS_CAMPO_DOIS, DS_OBS AS DS_CAMPO_TRES, X_PERMITE_VENDER " _
                                    & "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " _
                                    & $"WHERE ({Sql_Filtro}" _
                                    & $"{MontarSqlPermissoesAlmoxarifado()}" _
                                    & ") ORDER BY CD_ALMOXARIFADO"
                    Sql_Geral = "DBO.TBL_MATERIAIS_ALMOXARIFADO"

                ' Fiscal-operation lookups for several callers. The two inner Select Case blocks
                ' below add caller-specific conditions independently of each other, before the
                ' field search is appended.
                Case "frm_CME_Operacao_ST", "frm_CME_Operacao_Integracao", "frm_NotaFiscal_Entrada_Complementar_Operacao",
                    "frm_Notas_Faturamento_Complementar_Operacao", "frm_Outras_Notas_Complementar_Operacao", "frm_CME"

                    Sql_Filtro = "(CD_OPERACAO_FISCAL > 0)"
                    Select Case frm_Chamou
                        ' The three complementary-operation callers only see operations that have
                        ' both an adjustment code and a state filled in.
                        Case "frm_NotaFiscal_Entrada_Complementar_Operacao", "frm_Notas_Faturamento_Complementar_Operacao", "frm_Outras_Notas_Complementar_Operacao"
                            Sql_Filtro += " AND (DS_CODIGO_AJUSTE_OPERACAO IS NOT NULL) AND (DS_UF IS NOT NULL)"
                    End Select
                    Select Case frm_Chamou
                        ' The two CME callers are limited to operations whose state equals the one
                        ' Busca_UF_Filial returns for the session's branch, compared as a quoted
                        ' string.
                        Case "frm_CME_Operacao_Integracao", "frm_CME"
                            Sql_Filtro += " AND (DS_UF = '" & Busca_UF_Filial(Me, Variaveis.Codigo_Filial) & "')"
                    End Select

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_OPERACAO_FISCAL =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OPERACAO_FISCAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OPERACAO_FISCAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_GRUPO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_GRUPO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 3
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_UF Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_UF Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            ' Field 4 searches the adjustment code. For complementary callers, the
                            ' condition added above already keeps that column non-null.
                            Case 4
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_CODIGO_AJUSTE_OPERACAO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_CODIGO_AJUSTE_OPERACAO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_OPERACAO_FISCAL AS DS_CAMPO_HUM, DS_OPERACAO_FISCAL AS DS_CAMPO_DOIS, DS_GRUPO AS DS_CAMPO_TRES, DS_CODIGO_AJUSTE_OPERACAO, DS_UF " _
                                 & "FROM DBO.SEL_OPERACAO_FISCAL " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_OPERACAO_FISCAL"
                    Sql_Geral = "DBO.SEL_OPERACAO_FISCAL"

                ' The attachment lookup is driven by the attachment-type combo on frm_CME. Index 0
                ' allows a fixed set of six type codes. Any other index takes the type code from
                ' the piece after the first hyphen in the combo text, up to any second hyphen. For
                ' example, 'Xyz - 7' splits into 'Xyz ' and ' 7', and Trim gives CD_TIPO_ANEXO =
                ' 7. Text with no hyphen makes PosicaoArray(1) throw, and the Catch reports it.
                Case "frm_CME_Anexo"

                    Dim PosicaoArray() As String

                    If frm_CME.cmb_TipoAnexo.SelectedIndex <> 0 Then
                        PosicaoArray = Split(frm_CME.cmb_TipoAnexo.Text, "-")
                        Sql_Filtro = "(CD_TIPO_ANEXO = " & Trim(PosicaoArray(1)) & ")"
                    Else
                        ' The six alternatives are wrapped in one outer pair of parentheses, so
                        ' the AND terms appended below apply to all of them rather than to the
                        ' last alternative only.
                        Sql_Filtro = "((CD_TIPO_ANEXO = 501) OR (CD_TIPO_ANEXO = 502) OR (CD_TIPO_ANEXO = 503) OR (CD_TIPO_ANEXO = 504) OR " _
                                   & "(CD_TIPO_ANEXO = 14) OR (CD_TIPO_ANEXO = 15))"
                    End If

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                ' The numeric search here matches CD_TIPO_ANEXO, while the first
                                ' displayed column is ID. A typed number is therefore compared
                                ' with the type code, not with the identifier shown in the grid.
                                Sql_Filtro += " AND (CD_TIPO_ANEXO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_ANEXO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_ANEXO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If
                    ' Rows are ordered by attachment type rather than by the ID shown in the first
                    ' column.
                    Sql_Pesquisa = "SELECT ID AS DS_CAMPO_HUM, NR_CODIGO_ANEXO AS DS_CAMPO_DOIS, DS_ANEXO AS DS_CAMPO_TRES " _
                                 & "FROM DBO.TBL_CME_ANEXO " _
                                 & "WHERE (" & Sql_Filtro & ") " _
                                 & "ORDER BY CD_TIPO_ANEXO"
                    Sql_Geral = "DBO.TBL_CME_ANEXO"

                ' A promotion-name lookup shared by label, report and promotion maintenance forms.
                ' Field 2 compares the validity date exactly, after the same date check and
                ' yyyy-MM-dd conversion used for accounting periods.
                Case "frm_Materiais_Etiquetas_Nome_Promocao",
                     "frm_Rel_Faturamento_Promocao",
                     "frm_Rel_Materiais_Promocao",
                     "frm_Materiais_Promocao",
                     "frm_Materiais_Promocao_Agrupamento",
                     "frm_Materiais_Promocao_Exclusao_Multipla",
                     "frm_Materiais_Etiquetas"

                    Sql_Filtro = "(CD_NOME_PROMOCAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_NOME_PROMOCAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_NOME_PROMOCAO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_NOME_PROMOCAO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If Not Funcoes.Format_Data(txt_Texto, txt_Texto.Text) Then Return
                                Sql_Filtro += " AND DT_VALIDADE = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                        End Select
                    End If
                    Sql_Pesquisa = "SELECT CD_NOME_PROMOCAO AS DS_CAMPO_HUM, DS_NOME_PROMOCAO AS DS_CAMPO_DOIS, DT_VALIDADE AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_MATERIAIS_PROMOCAO_NOME " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_NOME_PROMOCAO"
                    Sql_Geral = "DBO.SEL_MATERIAIS_PROMOCAO_NOME"

                ' Contract index lookups from four callers. Searches cover code and description
                ' only, while the third column, DS_TIPO, has no search option.
                Case "frm_Contratos_Gestao_Indices_Indices",
                     "frm_Contratos_Gestao_Indices",
                     "frmOrcamentosGerarContratos_Indices",
                     "frm_Contratos_Manutencao_Indices"

                    Sql_Filtro = "(CD_INDICE > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_INDICE =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_INDICE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_INDICE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_INDICE AS DS_CAMPO_HUM, DS_INDICE AS DS_CAMPO_DOIS, DS_TIPO AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_CONTRATOS_GESTAO_INDICES " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_INDICE"
                    Sql_Geral = "DBO.SEL_CONTRATOS_GESTAO_INDICES"

                ' Purchase settings are listed with company and branch names. Unlike the
                ' accounting-period branch, no session or administrator scoping is applied here.
                Case "frm_Compras_Configuracoes"

                    Sql_Filtro = "(CD_CONFIGURACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CONFIGURACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_EMPRESA Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_EMPRESA Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CONFIGURACAO AS DS_CAMPO_HUM, DS_EMPRESA AS DS_CAMPO_DOIS, DS_FILIAL AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_CONFIGURACOES_COMPRAS " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CONFIGURACAO"
                    Sql_Geral = "DBO.SEL_CONFIGURACOES_COMPRAS"

                ' Field 2 applies LIKE to CD_FILIAL, the branch code, as text. The query also
                ' returns CD_FILIAL as an extra unaliased column between the first and second
                ' display columns.
                Case "frm_NFSe_Configuracoes"

                    Sql_Filtro = "(CD_CONFIGURACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CONFIGURACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (CD_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (CD_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CONFIGURACAO AS DS_CAMPO_HUM, CD_FILIAL, DS_FILIAL AS DS_CAMPO_DOIS, NR_AMBIENTE AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_NFSE_CONFIGURACOES " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CONFIGURACAO"
                    Sql_Geral = "DBO.SEL_NFSE_CONFIGURACOES"

                ' Field 1 searches the branch name, shown as DS_CAMPO_DOIS, and the third column
                ' shows the environment number.
                Case "frm_NFe_Configuracoes"

                    Sql_Filtro = "(CD_CONFIGURACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CONFIGURACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CONFIGURACAO AS DS_CAMPO_HUM, DS_FILIAL AS DS_CAMPO_DOIS, NR_AMBIENTE AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_NFE_CONFIGURACOES " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CONFIGURACAO"
                    Sql_Geral = "DBO.SEL_NFE_CONFIGURACOES"

                ' Reads the TBL_ table directly and shows the branch code, not its name, as
                ' DS_CAMPO_DOIS. Field 1 therefore matches that code with LIKE.
                Case "frm_DCe_Configuracoes"

                    Sql_Filtro = "(CD_CONFIGURACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CONFIGURACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (CD_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (CD_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CONFIGURACAO AS DS_CAMPO_HUM, CD_FILIAL AS DS_CAMPO_DOIS, NR_AMBIENTE AS DS_CAMPO_TRES " _
                                & "FROM DBO.TBL_DCE_CONFIGURACOES " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CONFIGURACAO"
                    Sql_Geral = "DBO.TBL_DCE_CONFIGURACOES"

                ' Same search as the NFe settings branch, reading the CTe configuration view.
                Case "frm_CTe_Configuracoes"

                    Sql_Filtro = "(CD_CONFIGURACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CONFIGURACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CONFIGURACAO AS DS_CAMPO_HUM, DS_FILIAL AS DS_CAMPO_DOIS, NR_AMBIENTE AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_CTE_CONFIGURACOES " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CONFIGURACAO"
                    Sql_Geral = "DBO.SEL_CTE_CONFIGURACOES"

                ' Email configurations are shared by four callers, including user and
                ' collection-letter settings. Searches cover code, description and SMTP host, in
                ' display-column order.
                Case "frm_Email_Configuracao_Email_Configuracao", "frm_Usuarios_Email_Configuracao", "frm_Usuario_Email", "frm_Financeiro_Configuracoes_CartaCobranca"

                    Sql_Filtro = "(CD_CONFIGURACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CONFIGURACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_CONFIGURACAO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_CONFIGURACAO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_SMTP Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_SMTP Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CONFIGURACAO AS DS_CAMPO_HUM, DS_CONFIGURACAO AS DS_CAMPO_DOIS, DS_SMTP AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_CONFIGURACOES_EMAIL " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CONFIGURACAO"
                    Sql_Geral = "DBO.SEL_CONFIGURACOES_EMAIL"

                ' Country lookups for country, state and service-order origin or destination
                ' forms. The third display column is CD_PAIS_BACEN, which cannot be searched here.
                Case "frm_Pais_Pais", "frm_Estados_Pais",
                    "frm_Ordem_Servico_Pais_Origem", "frm_Ordem_Servico_Pais_Destino",
                    "frm_Ordem_Servico_Pais_Origem_Carga", "frm_Ordem_Servico_Pais_Destino_Carga"

                    Sql_Filtro = "(CD_PAIS > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_PAIS =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_PAIS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_PAIS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_PAIS AS DS_CAMPO_HUM, DS_PAIS AS DS_CAMPO_DOIS, CD_PAIS_BACEN AS DS_CAMPO_TRES " _
                                & "FROM DBO.TBL_ENDERECO_PAIS " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_PAIS"
                    Sql_Geral = "DBO.TBL_ENDERECO_PAIS"

                ' State lookups shared by a long list of callers. Adding a new form name to this
                ' list is what routes its searches here.
                Case "frm_Busca_Dados_SEFAZ_UF", "frm_Estados_Estados", "frm_Grade_Tributaria_Duplicar_UF_Estados",
                    "frm_Transportador_Veiculos_Detalhamento_Estados", "frm_Transportador_Veiculos_Detalhamento_Reboque_Estados",
                    "frm_Transportador_Veiculos_Detalhamento_Reboque_Extra_Estados", "frm_Rel_Faturamento_Estados_Prestacao_Servico",
                    "frm_UF_Consumo_Produto_NF_Estados", "frm_Simulador_Venda_Estados_Origem", "frm_Simulador_Venda_Estados_Destino",
                    "frm_Rel_Fiscal_Estados", "frm_Rel_Faturamento_Estados", "frm_Rel_Faturamento_Estados_Busca",
                    "frm_Transportador_Veiculos_Estados", "frm_Transportador_Veiculos_Reboque_Estados",
                    "frm_Transportador_Veiculos_Reboque_Extra_Estados", "frm_Cidades_Estados", "frm_Grade_Tributaria_Manutencao_Estados",
                    "frm_Grade_Tributaria_Itens_Estados", "frm_Materiais_Indice_Margem_Lucro_Estados", "frm_Filial_Substituto_Tributario_Estados",
                    "frm_Materiais_Margem_ST_Estados_Estados", "frm_Rel_Cadastros_UF_Estados", "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Estados",
                    "frm_Entidades_Funcionario_Salarios_Estados", "frm_Entidades_Manutencao_Estados", "frm_Contabilidade_Cadastro_de_Complementares_Estados",
                    "frm_Tabela_Frete_PedidoWeb_Itens_Estados", "frm_Metas_Estados_Estados", "frm_Rel_Faturamento_Metas_Vendas_Estados",
                    "frm_Rel_Faturamento_Metas_Venda_Analise_Estados", "frm_Filial_Configuracoes_Markup_UF_Estados",
                    "frm_Notas_Faturamento_Documento_Arrecadacao_Estados", "frm_Materiais_Aliquota_DIFAL_FCP_Estados", "DeclaracaoImportacaoView_Estados",
                    "frm_Materiais_NBS_Estado_Estados"

                    Sql_Filtro = "(CD_ESTADO > 0)"

                    ' The SEFAZ data lookup is limited to this fixed list of state abbreviations.
                    ' The other callers of this branch see every state with a positive code.
                    If Variaveis.frm_Chamou.Equals("frm_Busca_Dados_SEFAZ_UF") Then
                        Sql_Filtro &= " AND (DS_UF IN ('DF','GO','BA','MG','MS','MT','PA','PR','RS','SC','SP'))"
                    End If

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ESTADO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_ESTADO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_ESTADO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            ' Field 2 matches the abbreviation with LIKE, so with the contains
                            ' mode a single typed letter selects every abbreviation containing it.
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_UF Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_UF Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    ' This branch adds a fourth alias, DS_CAMPO_QUATRO, for the country name,
                    ' beyond the three aliases the other branches use.
                    Sql_Pesquisa = "SELECT CD_ESTADO AS DS_CAMPO_HUM, DS_ESTADO AS DS_CAMPO_DOIS, DS_UF AS DS_CAMPO_TRES, DS_PAIS AS DS_CAMPO_QUATRO " _
                                & "FROM DBO.SEL_ENDERECO_ESTADOS " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_ESTADO"
                    Sql_Geral = "DBO.SEL_ENDERECO_ESTADOS"

                ' The scope condition names the table explicitly, while the appended conditions
                ' use bare column names. Both refer to the only table in the FROM clause.
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha", "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"

                    Sql_Filtro = "(TBL_FINANCEIRO_CHEQUES_LINHAS.CD_LINHA > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_LINHA =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_LINHA Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_LINHA Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_LINHA AS DS_CAMPO_HUM, DS_LINHA AS DS_CAMPO_DOIS, DS_GRUPO AS DS_CAMPO_TRES " _
                                & "FROM DBO.TBL_FINANCEIRO_CHEQUES_LINHAS " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_LINHA"
                    Sql_Geral = "DBO.TBL_FINANCEIRO_CHEQUES_LINHAS"

                ' Unit-of-measure lookups shared by material, import, order, stock-count and
                ' service forms. The third display column is the abbreviation, which cannot be
                ' searched.
                Case "frm_Materiais_Unidade_Unidade", "frm_Materiais_Unidade_Indice", "frm_Importar_NFe_Produtos_Semelhantes",
                    "frm_Importar_NFe_Produtos_Semelhantes_Multiplo", "DeclaracaoImportacaoProdutosSemelhantes",
                    "frm_Compras_Ordem_Compra_Itens_Unidade", "frm_Ordem_Servico_Materia_Prima_Unidade",
                    "frm_Materiais_Contagem_Estoque_Itens_Unidade", "frm_Outras_Notas_Itens_Unidade", "frm_Servicos_Unidade",
                    "frm_Materiais_Unidade", "frm_Lotes_Unidade", "frm_NotaFiscal_Entrada_Itens_Unidade",
                    "frm_Requisicao_Itens_Unidade", "frm_Materiais_Fornecedor_Unidade", "frm_Materiais_FCI_Unidade",
                    "frm_Importar_NFSe_NotaFiscal_Entrada_CadastroServicoUnidade"

                    Sql_Filtro = "(CD_UNIDADE > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_UNIDADE =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_UNIDADE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_UNIDADE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    ' For the supplier-unit caller, the unit currently typed on frm_Materiais is
                    ' excluded when that text is numeric. For example, a value of 3 appends AND
                    ' (CD_UNIDADE <> 3) after any field condition. Non-numeric text adds nothing.
                    If Variaveis.frm_Chamou = "frm_Materiais_Fornecedor_Unidade" Then
                        If IsNumeric(frm_Materiais.txt_Unidade.Text) Then
                            Sql_Filtro += " AND (CD_UNIDADE <> " & frm_Materiais.txt_Unidade.Text & ")"
                        End If
                    End If

                    Sql_Pesquisa = "SELECT CD_UNIDADE AS DS_CAMPO_HUM, DS_UNIDADE AS DS_CAMPO_DOIS, DS_ABREVIATURA AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_MATERIAIS_UNIDADE " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_UNIDADE"
                    Sql_Geral = "DBO.SEL_MATERIAIS_UNIDADE"

                ' Federal-activity lookups for several registration forms. Field 2 matches NR_CNAE
                ' as text with LIKE, so a prefix search on the first digits narrows by code group.
                Case "frm_Atividade_Federal_Atividade_Federal", "frm_Clientes_Atividade_Federal", "frm_Vendedor_Atividade_Federal",
                     "frm_Fornecedor_Atividade_Federal", "frm_Transportador_Atividade_Federal", "frm_Servicos_Atividade_Federal"

                    Sql_Filtro = "(CD_ATIVIDADE_FEDERAL > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ATIVIDADE_FEDERAL =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_ATIVIDADE_FEDERAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_ATIVIDADE_FEDERAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (NR_CNAE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (NR_CNAE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_ATIVIDADE_FEDERAL AS DS_CAMPO_HUM, DS_ATIVIDADE_FEDERAL AS DS_CAMPO_DOIS, NR_CNAE AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_ATIVIDADE_FEDERAL " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_ATIVIDADE_FEDERAL"
                    Sql_Geral = "DBO.SEL_ATIVIDADE_FEDERAL"

                ' The external-programs caller only lists forms that have an address recorded. The
                ' form-registration caller lists every form with a positive code.
                Case "frm_Formularios_Formularios", "frm_Programas_Externos_Formularios"

                    Sql_Filtro = "(CD_FORMULARIO > 0)"
                    If frm_Chamou = "frm_Programas_Externos_Formularios" Then
                        Sql_Filtro += " AND (DS_ENDERECO_FORMULARIO IS NOT NULL)"
                    End If
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_FORMULARIO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_FORMULARIO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_FORMULARIO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_NOMEFORM Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_NOMEFORM Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_FORMULARIO AS DS_CAMPO_HUM, DS_FORMULARIO AS DS_CAMPO_DOIS, DS_NOMEFORM AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_FORMULARIOS " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_FORMULARIO"
                    Sql_Geral = "DBO.SEL_FORMULARIOS"

                ' CD_ENQUADRAMENTO is compared as text throughout. The scope condition excludes
                ' empty codes, field 0 is an exact quoted match through Texto_Sql instead of
                ' Numero_Sql, and field 1 is a LIKE on the same column. Codes with leading zeros
                ' keep them, which Numero_Sql would drop.
                Case "frm_CME_EnquadramentoIPI"

                    Sql_Filtro = "(CD_ENQUADRAMENTO <> '')"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ENQUADRAMENTO = '" & Texto_Sql(txt_Texto.Text) & "')"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (CD_ENQUADRAMENTO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (CD_ENQUADRAMENTO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_ENQUADRAMENTO AS DS_CAMPO_HUM, DS_OBS AS DS_CAMPO_DOIS, DS_GRUPO_CST AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_IPI_ENQUADRAMENTO " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_ENQUADRAMENTO"
                    Sql_Geral = "DBO.SEL_IPI_ENQUADRAMENTO"

                ' Tax-grid lookups. Field 1 searches the grid name and field 2 the observation,
                ' matching the second and third display columns.
                Case "frm_Grade_Tributaria_Grade_Tributaria"

                    Sql_Filtro = "(CD_GRADE > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_GRADE =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_GRADE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_GRADE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_GRADE AS DS_CAMPO_HUM, DS_GRADE AS DS_CAMPO_DOIS, DS_OBS AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_GRADE_TRIBUTARIA " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_GRADE"
                    Sql_Geral = "DBO.SEL_GRADE_TRIBUTARIA"

                ' Both callers read the supplier from ed_Fornecedor on
                ' frm_Financeiro_Titulos_APagar_Parcelas, including the plain credit-analysis
                ' caller. An empty box keeps accounts of every entity. A filled one is inserted
                ' unquoted as CD_ENTIDADE = value.
                Case "frm_Conta_Corrente_Analise_Credito", "frm_Financeiro_Titulos_APagar_Parcelas_Conta_Corrente_Analise_Credito"

                    Dim fornecedor As String = frm_Financeiro_Titulos_APagar_Parcelas.ed_Fornecedor.Text

                    Sql_Filtro = "(CD_ID > 0)"

                    If Not String.IsNullOrEmpty(fornecedor) Then
                        Sql_Filtro &= $" AND (CD_ENTIDADE = {fornecedor})"
                    End If

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                ' Fields 1 and 2 search the agency number and the observation.
                                ' Neither is among the display columns, which show entity and bank
                                ' instead.
                                Sql_Filtro += " AND (CD_ID =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (NR_AGENCIA Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (NR_AGENCIA Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_ID AS DS_CAMPO_HUM, DS_ENTIDADE AS DS_CAMPO_DOIS, DS_BACEN AS DS_CAMPO_TRES " _
                                & "FROM DBO.SEL_ANALISE_CREDITO_CONTAS " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_ID"
                    Sql_Geral = "DBO.SEL_ANALISE_CREDITO_CONTAS"

                ' Lists the output items of one fractioning entry. Field 0 matches CD_ITEM, the
                ' value shown as DS_CAMPO_HUM, and field 1 matches the material description.
                Case "frm_Fracionamento_Entrada_Produto_Saida"

                    Sql_Filtro = "(CD_FRACIONAMENTO > 0)"

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ITEM =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_MATERIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_MATERIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    ' The entry number from ed_Entrada on frm_Fracionamento_Entrada is ANDed
                    ' outside the parenthesized filter. No ORDER BY is given, so rows arrive in
                    ' whatever order the database returns.
                    Sql_Pesquisa = "SELECT CD_ITEM AS DS_CAMPO_HUM, CD_MATERIAL AS DS_CAMPO_DOIS, DS_MATERIAL AS DS_CAMPO_TRES " _
                                 & "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " _
                                 & $"WHERE ({Sql_Filtro}) AND CD_FRACIONAMENTO = {frm_Fracionamento_Entrada.ed_Entrada.Text}"
                    Sql_Geral = "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA"

                ' CEST codes are handled as text, like the IPI branch. Empty codes are excluded,
                ' field 0 is an exact quoted match, and field 1 is a LIKE on the same code.
                Case "frm_Materiais_CEST"

                    Sql_Filtro = "CD_CEST <> ''"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CEST = '" & Texto_Sql(txt_Texto.Text) & "')"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (CD_CEST Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (CD_CEST Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    ' The SELECT lists DS_NCM before DS_OBS, but the aliases put DS_OBS in
                    ' DS_CAMPO_DOIS and DS_NCM in DS_CAMPO_TRES. The grid binds by alias, not by
                    ' position.
                    Sql_Pesquisa = "SELECT CD_CEST AS DS_CAMPO_HUM, DS_NCM AS DS_CAMPO_TRES, DS_OBS AS DS_CAMPO_DOIS " _
                                & "FROM DBO.SEL_MATERIAIS_CEST " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CEST"
                    Sql_Geral = "DBO.SEL_MATERIAIS_CEST"

                ' Title situations are scoped to the session's company. Field 0 uses ToInteger
                ' with 0 as its second argument instead of Numero_Sql, so this branch does not go
                ' through Long.Parse.
                Case "frmSituacaoTitulos", "frm_Financeiro_Baixa_TitulosSituacaoTitulo"

                    Sql_Filtro = $"(CD_EMPRESA = {Variaveis.Codigo_Empresa})"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += $" AND (CD_SITUACAO_TITULO = {ToInteger(txt_Texto.Text, 0)})"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += $" AND (DS_SITUACAO_TITULO Like '{Texto_Sql(txt_Texto.Text)}%')"
                                Else
                                    Sql_Filtro += $" AND (DS_SITUACAO_TITULO Like '%{Texto_Sql(txt_Texto.Text)}%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += $" AND (DS_TIPO_SITUACAO Like '{Texto_Sql(txt_Texto.Text)}%')"
                                Else
                                    Sql_Filtro += $" AND (DS_TIPO_SITUACAO Like '%{Texto_Sql(txt_Texto.Text)}%')"
                                End If
                        End Select
                    End If

                    ' This query uses the view name without the DBO prefix and has no ORDER BY.
                    ' Sql_Geral carries the same unprefixed name, which is what the DataSet table
                    ' lookup below must match.
                    Sql_Pesquisa = $"SELECT CD_SITUACAO_TITULO AS DS_CAMPO_HUM, DS_SITUACAO_TITULO AS DS_CAMPO_DOIS, DS_TIPO_SITUACAO AS DS_CAMPO_TRES " _
                                & $"FROM SEL_FINANCEIRO_SITUACAO_TITULO WHERE {Sql_Filtro}"
                    Sql_Geral = "SEL_FINANCEIRO_SITUACAO_TITULO"

                ' Three item-classification callers share this branch. Field 1 searches DS_OBS,
                ' and the classification name shown as DS_CAMPO_DOIS has no search option here.
                Case "frm_Materiais_Classificacao_Item", "frm_Materiais_Classificacao_Classificacao_Item", "frm_Materiais_Classificacao_Item_Classificacao_Item"

                    Sql_Filtro = "(CD_CLASSIFICACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CLASSIFICACAO = " & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CLASSIFICACAO AS DS_CAMPO_HUM, DS_CLASSIFICACAO_ITEM AS DS_CAMPO_DOIS, DS_OBS AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_MATERIAIS_CLASSIFICACAO_ITEM " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CLASSIFICACAO"
                    Sql_Geral = "DBO.SEL_MATERIAIS_CLASSIFICACAO_ITEM"

                ' Searches the classification view itself. Fields 1 and 2 cover the name and the
                ' observation, in display-column order.
                Case "frm_Materiais_Classificacao_Item_Classificacao"

                    Sql_Filtro = "(CD_CLASSIFICACAO > 0)"
                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_CLASSIFICACAO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_CLASSIFICACAO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_CLASSIFICACAO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_CLASSIFICACAO AS DS_CAMPO_HUM, DS_CLASSIFICACAO AS DS_CAMPO_DOIS, DS_OBS AS DS_CAMPO_TRES " _
                                 & "FROM DBO.SEL_MATERIAIS_CLASSIFICACAO " _
                                 & "WHERE (" & Sql_Filtro & ") ORDER BY CD_CLASSIFICACAO"
                    Sql_Geral = "DBO.SEL_MATERIAIS_CLASSIFICACAO"

                ' Uses the same company-versus-branch scoping as the main warehouse branch, but
                ' without the permission clause or X_PERMITE_VENDER. Rows are sorted by warehouse
                ' name instead of code. Field 1 is the name and field 2 the observation, the
                ' reverse of the main warehouse branch.
                Case "frm_Atualiza_Almoxarifado_Item", "frm_Atualiza_Almoxarifado_Item_Destino"

                    If frm_Chamou = "frm_Atualiza_Almoxarifado_Item_Destino" Then
                        Sql_Filtro = "(CD_ALMOXARIFADO > 0) AND " &
                                            "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    Else
                        Sql_Filtro = "(CD_ALMOXARIFADO > 0) AND " &
                                      "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " &
                                      "(CD_FILIAL = " & Variaveis.Codigo_Filial & ")"
                    End If

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex()
                            Case 0
                                Sql_Filtro += " AND (CD_ALMOXARIFADO =" & Numero_Sql(txt_Texto.Text) & ")"
                            Case 1
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_ALMOXARIFADO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_ALMOXARIFADO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                            Case 2
                                If cmb_Metodo.SelectedIndex() = 0 Then
                                    Sql_Filtro += " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                                Else
                                    Sql_Filtro += " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                                End If
                        End Select
                    End If

                    Sql_Pesquisa = "SELECT CD_ALMOXARIFADO AS DS_CAMPO_HUM, DS_ALMOXARIFADO AS DS_CAMPO_DOIS, DS_OBS AS DS_CAMPO_TRES " _
                                & "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " _
                                & "WHERE (" & Sql_Filtro & ") ORDER BY DS_ALMOXARIFADO"
                    Sql_Geral = "DBO.TBL_MATERIAIS_ALMOXARIFADO"


            End Select

            If cmb_Metodo.SelectedIndex() = 1 Then
                'METODO == 1, quer dizer que é Contenha na Frase, Então usar o "%" entre as letras na pesquisa
                Sql_Filtro = Funcoes.Monta_Filtro_Like(Sql_Filtro, txt_Texto)
            End If

            'Filtros Adicionais
            Sql_Filtro = Procedures.Filtro_Binding_Source_Pesquisa(Sql_Filtro)

            'Realiza a Pesquisa
            If Sql_Geral = "" Then Return

            ' Reaching this line means some branch set Sql_Geral. DoEvents lets the status bar
            ' repaint with this message before the query runs on the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            Procedures.Loading_Inicia(False)
            ' Set_Data_Pesquisa receives both the SELECT text and Sql_Geral. The lines below
            ' expect the result table in ds to be named Sql_Geral: ds.Tables returns Nothing for a
            ' missing name, and reading TableName would then throw into the Catch.
            Procedures.Set_Data_Pesquisa(Sql_Pesquisa, ds, Sql_Geral, 0)

            ' The grid and the navigator share one BindingSource, so moving through records on
            ' Nav_Bar moves the grid's current row, and the reverse.
            bs.DataSource = ds
            bs.DataMember = ds.Tables(Sql_Geral).TableName
            Nav_Bar.BindingSource = bs
            dgv_Pesquisa.DataSource = bs

            ' RowCount is read after binding, so zero means the query returned no rows, and the
            ' message uses the application title as its caption. When rows exist, focus moves to
            ' the grid so a row can be picked with the keyboard at once.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            ' Loading_Fim is called only after any message box has closed, pairing with the
            ' Loading_Inicia(False) call made before the query.
            Procedures.Loading_Fim(False)

            Sql_Filtro = String.Empty
            Sql_Pesquisa = String.Empty
            ' The ready text is set only when the search completes. On an exception the Catch runs
            ' instead, and the searching text set earlier stays in the status bar.
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            ' The reported message joins the exception text with the current method's name from
            ' reflection, which resolves to Pesquisar here. Me.Name identifies the form for
            ' Trata_Erros.
            Call Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Doubles every single quote so typed text can sit inside a single-quoted SQL literal. For
    ''' example, a'b becomes a''b, and a prefix filter then reads Like 'a''b%'. It leaves % and _
    ''' untouched, so those typed characters keep their LIKE wildcard meaning.
    ''' </summary>
    Private Function Texto_Sql(texto As String) As String
        Return texto.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Turns typed digits into a plain integer literal. Long.Parse accepts surrounding spaces and
    ''' an optional sign, so ' 0042 ' becomes 42 and '-5' stays -5. Letters, decimals, thousands
    ''' separators or values beyond the Int64 range throw a FormatException or OverflowException,
    ''' which the Catch in Pesquisar reports.
    ''' </summary>
    Private Function Numero_Sql(texto As String) As String
        Return Long.Parse(texto).ToString()
    End Function

End Class
