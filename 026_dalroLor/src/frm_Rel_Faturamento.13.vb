' Builds a revenue-history report for the current user from the filter fields on the form. The
' selected layout decides how the form's code lists turn into SQL WHERE strings for the
' movement-history sources and the entity table. Lista_Codigos checks and normalizes each code
' list before it is turned into an OR chain. The method then deletes the user's rows from
' TMP_HISTORICO_FATURAMENTO and refills it with per-entity totals, entities without movement, or
' both. Optionally it removes inactive entities, and it calls Relatorio only when rows remain.
' Every insert, delete and count is scoped by Codigo_Usuario, so runs by different users do not
' overwrite each other's rows.
#Region "Imports"

Imports System.Math
Imports System.Globalization

#End Region

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Procedures"
    ''' <summary>
    ''' Runs in a fixed order: validate the dates, build the filters, clear the temporary table,
    ''' insert rows, optionally remove inactive entities, count rows, then report. Any exception in
    ''' these steps, including an ArgumentException from Lista_Codigos for a bad code, goes to the
    ''' Catch at the end and stops the run.
    ''' </summary>
    Private Sub Historico_Faturamento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the long database calls that follow,
            ' because they block the UI thread.
            Application.DoEvents()
            ' Each failed check registers an error on frm_Principal.ErrorProvider instead of
            ' returning at once, so every invalid field is flagged in one pass.
            If Not IsDate(txt_DtInicial.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            ' The range check runs only when both texts parse as dates, so an unparsable date
            ' gives only its own message. The error is attached to the start-date field, not the
            ' end-date field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            ' When Verifica_ErrorProvider reports True, the user is warned and focus moves to the
            ' first flagged control. The method exits before any table is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Loading_Inicia is called only after validation passes. Loading_Fim further down is
            ' its matching call on the success path.
            Call Loading_Inicia(False)

            ' Three filter strings serve different sources. Saida is for aggregated movement rows,
            ' Entrada is for the movement subqueries that decide who "has movement", and
            ' Sem_Movimento is for TBL_ENTIDADES itself.
            Dim ds_Filtro_Saida As String = String.Empty
            Dim ds_Filtro_Entrada As String = String.Empty
            Dim ds_Filtro_Sem_Movimento As String = String.Empty

            Dim lg_Exibir_Outras_Notas As Boolean = True

            ' Only index 1 turns the "other notes" sources off. Any other index, including -1 when
            ' nothing is selected, keeps them on.
            If cmb_Exibir_Outras_Notas.SelectedIndex = 1 Then lg_Exibir_Outras_Notas = False

            Dim cd_Estado As String = String.Empty

            ' The UF field wins over txt_Estado: txt_Estado is used only when UF is blank. Both
            ' pass through Lista_Codigos later, so they must hold numeric codes, and letters raise
            ' an ArgumentException.
            If Trim(txt_UF.Text) <> "" Then cd_Estado = txt_UF.Text
            If Trim(txt_Estado.Text) <> "" AndAlso Trim(txt_UF.Text) = "" Then cd_Estado = txt_Estado.Text

            ' An unrecognized layout text leaves all three filters empty. The second Select then
            ' inserts nothing, so the run clears the user's rows and stops at the record-count
            ' check.
            Select Case cmb_Layout.Text
                Case "Entidade - Com Movimento"
                    ' Only rows with a positive total and X_CLIENTE = 1 are aggregated for this
                    ' layout.
                    ds_Filtro_Saida = "(VL_TOTAL > 0) AND (X_CLIENTE = 1)"
                    ' Both dates are sent as yyyy-MM-dd text and converted with SQL Server style
                    ' 102. BETWEEN makes the start and end days inclusive.
                    ds_Filtro_Saida += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    ' Each code list becomes an OR chain inside parentheses. For example, " 1; 2
                    ' ;3" is normalized to "1;2;3" and becomes "(CD_EMPRESA = 1 OR CD_EMPRESA = 2
                    ' OR CD_EMPRESA = 3)".
                    If Trim(ed_Empresa.Text) <> "" Then ds_Filtro_Saida += " AND (CD_EMPRESA = " & Replace(Lista_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                    If Trim(ed_Filial.Text) <> "" Then ds_Filtro_Saida += " AND (CD_FILIAL = " & Replace(Lista_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                    If Trim(txt_Entidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_ENTIDADE = " & Replace(Lista_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                    ' For movement sources the seller filter targets CD_VENDEDOR_CLIENTE. The
                    ' entity-table filter in the other layouts uses CD_VENDEDOR instead.
                    If Trim(txt_Vendedor.Text) <> "" Then ds_Filtro_Saida += " AND (CD_VENDEDOR_CLIENTE = " & Replace(Lista_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR_CLIENTE = ") & ")"
                    If Trim(txt_Cidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_CIDADE = " & Replace(Lista_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")"
                    If Trim(txt_Regiao.Text) <> "" Then ds_Filtro_Saida += " AND (CD_REGIAO = " & Replace(Lista_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"
                    If Trim(txt_Carteira.Text) <> "" Then ds_Filtro_Saida += " AND (CD_CARTEIRA = " & Replace(Lista_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                    If Trim(txt_FrPagto.Text) <> "" Then ds_Filtro_Saida += " AND (CD_FORMA_PAGAMENTO = " & Replace(Lista_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                    If Trim(txt_Transportador.Text) <> "" Then ds_Filtro_Saida += " AND (CD_TRANSPORTADOR = " & Replace(Lista_Codigos(txt_Transportador.Text), ";", " OR CD_TRANSPORTADOR = ") & ")"
                    If Trim(txt_Grupo_Entidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_GRUPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                    If Trim(txt_Classificacao.Text) <> "" Then ds_Filtro_Saida += " AND (CD_CLASSIFICACAO_ENTIDADE = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO_ENTIDADE  = ") & ")"
                    If Trim(txt_Tipo_Entidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_TIPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Tipo_Entidade.Text), ";", " OR CD_TIPO_ENTIDADE = ") & ")"

                    ' State is matched indirectly: rows are kept when their city belongs to one of
                    ' the chosen states in TBL_ENDERECO_CIDADES.
                    If Trim(cd_Estado) <> "" Then ds_Filtro_Saida = ds_Filtro_Saida & " AND (CD_CIDADE IN ( SELECT CD_CIDADE  FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = " & Replace(Lista_Codigos(cd_Estado), ";", " OR CD_ESTADO = ") & "))"
                Case "Entidade - Sem Movimento"
                    ' Both strings start from the same client condition. Entrada limits the
                    ' movement subqueries, and Sem_Movimento limits which entities are candidates.
                    ds_Filtro_Entrada = "(CD_ENTIDADE > 0) AND (X_CLIENTE = 1)"
                    ds_Filtro_Sem_Movimento = "(CD_ENTIDADE > 0) AND (X_CLIENTE = 1)"

                    ' Unlike the other layouts, this window uses strict > and <. Movement dated
                    ' exactly on the start or end value does not count as movement here.
                    ds_Filtro_Entrada += " AND ((DT_EMISSAO > CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) AND (DT_EMISSAO < CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"

                    ' Company and branch narrow only the movement subqueries, not the entity
                    ' table. An entity with movement only in other companies or branches still
                    ' counts as without movement.
                    If Trim(ed_Empresa.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_EMPRESA = " & Replace(Lista_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                    If Trim(ed_Filial.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_FILIAL = " & Replace(Lista_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                    ' Entity, seller, city and region filters go only to the entity-table filter.
                    ' The movement subqueries are not narrowed by them.
                    If Trim(txt_Entidade.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_ENTIDADE = " & Replace(Lista_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                    If Trim(txt_Vendedor.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_VENDEDOR = " & Replace(Lista_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                    If Trim(txt_Cidade.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_CIDADE = " & Replace(Lista_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")"
                    If Trim(txt_Regiao.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_REGIAO = " & Replace(Lista_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"

                    ' Group, classification and type are applied to both strings. The entity table
                    ' uses CD_GRUPO, CD_CLASSIFICACAO and CD_TIPO, while the movement sources use
                    ' the _ENTIDADE column names.
                    If Trim(txt_Grupo_Entidade.Text) <> "" Then
                        ds_Filtro_Entrada += " AND (CD_GRUPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                        ds_Filtro_Sem_Movimento += " AND (CD_GRUPO = " & Replace(Lista_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO = ") & ")"
                    End If
                    If Trim(txt_Classificacao.Text) <> "" Then
                        ds_Filtro_Entrada += " AND (CD_CLASSIFICACAO_ENTIDADE = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO_ENTIDADE  = ") & ")"
                        ds_Filtro_Sem_Movimento += " AND (CD_CLASSIFICACAO = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") & ")"
                    End If
                    If Trim(txt_Tipo_Entidade.Text) <> "" Then
                        ds_Filtro_Entrada += " AND (CD_TIPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Tipo_Entidade.Text), ";", " OR CD_TIPO_ENTIDADE = ") & ")"
                        ds_Filtro_Sem_Movimento += " AND (CD_TIPO = " & Replace(Lista_Codigos(txt_Tipo_Entidade.Text), ";", " OR CD_TIPO = ") & ")"
                    End If

                    ' The state condition is added to both strings, so candidate entities and
                    ' their movement are both restricted to cities of the chosen states.
                    If Trim(cd_Estado) <> "" Then
                        ds_Filtro_Entrada = ds_Filtro_Entrada & " AND (CD_CIDADE IN ( SELECT CD_CIDADE  FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = " & Replace(Lista_Codigos(cd_Estado), ";", " OR CD_ESTADO = ") & "))"
                        ds_Filtro_Sem_Movimento = ds_Filtro_Sem_Movimento & " AND (CD_CIDADE IN ( SELECT CD_CIDADE  FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = " & Replace(Lista_Codigos(cd_Estado), ";", " OR CD_ESTADO = ") & "))"
                    End If

                ' The combined and periodicity layouts build both the aggregated-movement filter
                ' and the no-movement filters. The periodicity layout adds its extra condition
                ' later, inside the second Select.
                Case "Entidade - Com Movimento X Sem Movimento", "Entidade - Periodicidade"
                    ds_Filtro_Saida = "(VL_TOTAL > 0) AND (X_CLIENTE = 1)"
                    ds_Filtro_Saida += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    If Trim(ed_Empresa.Text) <> "" Then ds_Filtro_Saida += " AND (CD_EMPRESA = " & Replace(Lista_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                    If Trim(ed_Filial.Text) <> "" Then ds_Filtro_Saida += " AND (CD_FILIAL = " & Replace(Lista_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                    If Trim(txt_Entidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_ENTIDADE = " & Replace(Lista_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                    If Trim(txt_Vendedor.Text) <> "" Then ds_Filtro_Saida += " AND (CD_VENDEDOR_CLIENTE = " & Replace(Lista_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR_CLIENTE = ") & ")"
                    If Trim(txt_Cidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_CIDADE = " & Replace(Lista_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")"
                    If Trim(txt_Regiao.Text) <> "" Then ds_Filtro_Saida += " AND (CD_REGIAO = " & Replace(Lista_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"
                    If Trim(txt_Grupo_Entidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_GRUPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                    If Trim(txt_Classificacao.Text) <> "" Then ds_Filtro_Saida += " AND (CD_CLASSIFICACAO_ENTIDADE = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO_ENTIDADE  = ") & ")"
                    If Trim(txt_Tipo_Entidade.Text) <> "" Then ds_Filtro_Saida += " AND (CD_TIPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Tipo_Entidade.Text), ";", " OR CD_TIPO_ENTIDADE = ") & ")"
                    If Trim(cd_Estado) <> "" Then ds_Filtro_Saida = ds_Filtro_Saida & " AND (CD_CIDADE IN ( SELECT CD_CIDADE  FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = " & Replace(Lista_Codigos(cd_Estado), ";", " OR CD_ESTADO = ") & "))"


                    ' The no-movement filters start fresh here, as in the "Sem Movimento" case,
                    ' but the date window below uses an inclusive BETWEEN.
                    ds_Filtro_Entrada = "(CD_ENTIDADE > 0) AND (X_CLIENTE = 1)"
                    ds_Filtro_Sem_Movimento = "(CD_ENTIDADE > 0) AND (X_CLIENTE = 1)"
                    ds_Filtro_Entrada += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    If Trim(ed_Empresa.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_EMPRESA = " & Replace(Lista_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                    If Trim(ed_Filial.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_FILIAL = " & Replace(Lista_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                    ' Same split as the "Sem Movimento" case: entity, seller, city and region
                    ' narrow TBL_ENTIDADES only, and company and branch narrow the movement
                    ' subqueries only.
                    If Trim(txt_Entidade.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_ENTIDADE = " & Replace(Lista_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                    If Trim(txt_Vendedor.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_VENDEDOR = " & Replace(Lista_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                    If Trim(txt_Cidade.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_CIDADE = " & Replace(Lista_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")"
                    If Trim(txt_Regiao.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_REGIAO = " & Replace(Lista_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"
                    If Trim(txt_Grupo_Entidade.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_GRUPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                    If Trim(txt_Grupo_Entidade.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_GRUPO = " & Replace(Lista_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO = ") & ")"
                    If Trim(txt_Classificacao.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_CLASSIFICACAO_ENTIDADE = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO_ENTIDADE  = ") & ")"
                    If Trim(txt_Classificacao.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_CLASSIFICACAO = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") & ")"
                    If Trim(txt_Tipo_Entidade.Text) <> "" Then ds_Filtro_Entrada += " AND (CD_TIPO_ENTIDADE = " & Replace(Lista_Codigos(txt_Tipo_Entidade.Text), ";", " OR CD_TIPO_ENTIDADE = ") & ")"
                    If Trim(txt_Tipo_Entidade.Text) <> "" Then ds_Filtro_Sem_Movimento += " AND (CD_TIPO = " & Replace(Lista_Codigos(txt_Tipo_Entidade.Text), ";", " OR CD_TIPO = ") & ")"
                    If Trim(cd_Estado) <> "" Then ds_Filtro_Entrada = ds_Filtro_Entrada & " AND (CD_CIDADE IN ( SELECT CD_CIDADE  FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = " & Replace(Lista_Codigos(cd_Estado), ";", " OR CD_ESTADO = ") & "))"
                    If Trim(cd_Estado) <> "" Then ds_Filtro_Sem_Movimento = ds_Filtro_Sem_Movimento & " AND (CD_CIDADE IN ( SELECT CD_CIDADE  FROM TBL_ENDERECO_CIDADES WHERE CD_ESTADO = " & Replace(Lista_Codigos(cd_Estado), ";", " OR CD_ESTADO = ") & "))"
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears only this user's earlier rows. It must run before the inserts, or the new
            ' totals would be appended to the previous report.
            CnBanco.Execute("DELETE FROM DBO.TMP_HISTORICO_FATURAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            Select Case cmb_Layout.Text
                Case "Entidade - Com Movimento"
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Saídas Notas de Venda."
                    Application.DoEvents()

                    ' One row per entity, company and branch from the sales source, tagged 'NFV'
                    ' with X_SAIDA = 1. The last sale date is MAX(DT_EMISSAO), and days without a
                    ' sale are counted from it to now. For example, a last emission 10 days ago
                    ' gives 10.
                    CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_VENDA,            DT_ULTIMA_VENDA,               NR_DIAS_SEM_VENDA) " & _
                                    "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFV',      1,       CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Saídas PDV/ECF."
                    Application.DoEvents()

                    ' The PDV source fills the same sale columns under origin 'PDV'. An entity can
                    ' therefore have separate NFV and PDV rows for the same company and branch.
                    CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_VENDA,            DT_ULTIMA_VENDA,               NR_DIAS_SEM_VENDA) " & _
                                    "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'PDV',      1,       CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_PDV WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL")

                    ' The 'NFVO' and 'NFOE' sources are inserted only when other notes are shown.
                    If lg_Exibir_Outras_Notas Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Saídas Outras Notas."
                        Application.DoEvents()

                        ' Other outgoing notes count as sales: X_SAIDA = 1, and they fill
                        ' VL_TOTAL_VENDA and DT_ULTIMA_VENDA.
                        CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_VENDA,            DT_ULTIMA_VENDA,               NR_DIAS_SEM_VENDA) " & _
                                        "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFVO',     1,       CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_SAIDAS WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Entradas Outras Notas."
                        Application.DoEvents()

                        ' Entry sources fill the purchase columns with X_SAIDA = 0. They are
                        ' filtered with the same ds_Filtro_Saida string, so the VL_TOTAL > 0,
                        ' X_CLIENTE and date conditions apply to them as well.
                        CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_COMPRA,           DT_ULTIMA_COMPRA,              NR_DIAS_SEM_COMPRA) " & _
                                        "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFOE',     0,       CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_ENTRADAS WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Entradas Notas de Compra."
                    Application.DoEvents()

                    ' Purchase notes ('NFE') are inserted whether or not other notes are shown.
                    CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_COMPRA,           DT_ULTIMA_COMPRA,              NR_DIAS_SEM_COMPRA) " & _
                                    "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFE',      0,       CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_ENTRADAS WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL")

                ' This layout produces only rows for entities with no movement in the window. No
                ' totals are inserted.
                Case "Entidade - Sem Movimento"
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Cliente Sem Movimento."
                    Application.DoEvents()

                    Dim ds_Insert_Sem_Movimento As String

                    ' The two branches differ only in the NOT IN union. With other notes hidden,
                    ' the two "outras" sources are left out, so an entity whose only movement is
                    ' there is listed as without movement.
                    If lg_Exibir_Outras_Notas Then
                        ' Every row is stamped with Codigo_Empresa and Codigo_Filial rather than a
                        ' source column, and tagged 'SEM MOVIMENTO' with X_SAIDA = 0. Both day
                        ' counts are measured from DT_CADASTRO. An entity registered 40 days ago
                        ' gets 40 in each.
                        ds_Insert_Sem_Movimento = "INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,                  CD_EMPRESA,             CD_FILIAL,            DS_ORIGEM,      X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, DT_ULTIMA_COMPRA, DT_ULTIMA_VENDA, NR_DIAS_SEM_COMPRA,                    NR_DIAS_SEM_VENDA) " & _
                                    "SELECT					                           " & Codigo_Usuario & " , " & Codigo_Empresa & ", " & Codigo_Filial & ", 'SEM MOVIMENTO', 0,       CD_ENTIDADE, DS_ENTIDADE, DT_ULTIMA_COMPRA, DT_ULTIMA_VENDA, DATEDIFF(DAY, DT_CADASTRO, GETDATE()), DATEDIFF(DAY, DT_CADASTRO, GETDATE()) " & _
                                    "FROM DBO.TBL_ENTIDADES " & _
                                    "WHERE (" & ds_Filtro_Sem_Movimento & ") AND CD_ENTIDADE NOT IN " & vbCrLf & _
                                    "(" & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_ENTRADAS		WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO	    WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_ENTRADAS WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_SAIDAS   WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_PDV             WHERE (" & ds_Filtro_Entrada & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE" & vbCrLf & _
                                    ")"

                        ' The query text is executed and then cleared. The variable is used only
                        ' within this case.
                        CnBanco.Execute(ds_Insert_Sem_Movimento)

                        ds_Insert_Sem_Movimento = ""

                    Else
                        ds_Insert_Sem_Movimento = "INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,                  CD_EMPRESA,             CD_FILIAL,            DS_ORIGEM,      X_SAIDA, CD_ENTIDADE, DS_ENTIDADE, DT_ULTIMA_COMPRA, DT_ULTIMA_VENDA, NR_DIAS_SEM_COMPRA,                    NR_DIAS_SEM_VENDA) " & _
                                    "SELECT					                           " & Codigo_Usuario & " , " & Codigo_Empresa & ", " & Codigo_Filial & ", 'SEM MOVIMENTO', 0,       CD_ENTIDADE, DS_ENTIDADE, DT_ULTIMA_COMPRA, DT_ULTIMA_VENDA, DATEDIFF(DAY, DT_CADASTRO, GETDATE()), DATEDIFF(DAY, DT_CADASTRO, GETDATE()) " & _
                                    "FROM DBO.TBL_ENTIDADES " & _
                                    "WHERE (" & ds_Filtro_Sem_Movimento & ") AND CD_ENTIDADE NOT IN " & vbCrLf & _
                                    "(" & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_ENTRADAS		WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO	    WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                    "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_PDV             WHERE (" & ds_Filtro_Entrada & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE" & vbCrLf & _
                                    ")"

                        CnBanco.Execute(ds_Insert_Sem_Movimento)

                        ds_Insert_Sem_Movimento = ""
                    End If
                ' Both layouts share one insert sequence that also carries NR_PERIODICIDADE_VENDA,
                ' which is added to every GROUP BY. An entity therefore gets one row per period
                ' value per origin.
                Case "Entidade - Com Movimento X Sem Movimento", "Entidade - Periodicidade"
                    Select Case cmb_Layout.Text
                        Case "Entidade - Periodicidade"
                            ' This runs after the filters were built above, so the periodicity
                            ' condition reaches all three strings. Only entities with a positive
                            ' NR_PERIODICIDADE_VENDA are aggregated or listed as without movement.
                            ds_Filtro_Saida = ds_Filtro_Saida & " AND (NR_PERIODICIDADE_VENDA > 0) AND (X_CLIENTE = 1)"
                            ds_Filtro_Entrada = ds_Filtro_Entrada & " AND (NR_PERIODICIDADE_VENDA > 0) AND (X_CLIENTE = 1)"
                            ds_Filtro_Sem_Movimento = ds_Filtro_Sem_Movimento & " AND (NR_PERIODICIDADE_VENDA > 0)"
                    End Select

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Saídas Notas de Venda."
                    Application.DoEvents()

                    ' Same sales aggregation as the "Com Movimento" layout, plus the periodicity
                    ' column copied from the source.
                    CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_VENDA,            DT_ULTIMA_VENDA,               NR_DIAS_SEM_VENDA) " & _
                                    "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFV',      1,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL, NR_PERIODICIDADE_VENDA")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Saídas PDV/ECF."
                    Application.DoEvents()

                    CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_VENDA,            DT_ULTIMA_VENDA,               NR_DIAS_SEM_VENDA) " & _
                                    "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'PDV',      1,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_PDV WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL, NR_PERIODICIDADE_VENDA")

                    ' The other-notes sources are again conditional, with the same sale/purchase
                    ' split by X_SAIDA as in the first layout.
                    If lg_Exibir_Outras_Notas Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Saídas Outras Notas."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_VENDA,            DT_ULTIMA_VENDA,               NR_DIAS_SEM_VENDA) " & _
                                        "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFVO',     1,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_SAIDAS WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL, NR_PERIODICIDADE_VENDA")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Entradas Outras Notas."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_COMPRA,           DT_ULTIMA_COMPRA,              NR_DIAS_SEM_COMPRA) " & _
                                        "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFOE',     0,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_ENTRADAS WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL, NR_PERIODICIDADE_VENDA")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Entradas Notas de Compra."
                    Application.DoEvents()

                    ' Purchase notes are always inserted. Their filter is the sales filter string,
                    ' including the periodicity condition when that layout is active.
                    CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,          CD_EMPRESA, CD_FILIAL,  DS_ORIGEM, X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, VL_TOTAL_COMPRA,           DT_ULTIMA_COMPRA,              NR_DIAS_SEM_COMPRA) " & _
                                    "SELECT					               " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, 'NFE',      0,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, MAX(DT_EMISSAO) AS DT_EMISSAO, DATEDIFF(DAY, MAX(DT_EMISSAO), GETDATE()) AS DIAS_SEM_MOVIMENTO FROM DBO.SRE_HISTORICO_MOVIMENTACAO_ENTRADAS WHERE (" & ds_Filtro_Saida & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE, CD_EMPRESA, CD_FILIAL, NR_PERIODICIDADE_VENDA")

                    ' After the movement totals, the same run adds the entities with no movement.
                    ' The report then holds both groups, told apart by DS_ORIGEM.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Cliente Sem Movimento."
                    Application.DoEvents()

                    If lg_Exibir_Outras_Notas Then

                        ' Unlike the "Sem Movimento" layout, this insert leaves DT_ULTIMA_COMPRA
                        ' and DT_ULTIMA_VENDA unset. It copies NR_PERIODICIDADE_VENDA from
                        ' TBL_ENTIDADES instead.
                        CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,              CD_EMPRESA,             CD_FILIAL,          DS_ORIGEM,      X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, NR_DIAS_SEM_COMPRA,                    NR_DIAS_SEM_VENDA) " & _
                                        "SELECT					               " & Codigo_Usuario & " , " & Codigo_Empresa & ", " & Codigo_Filial & ", 'SEM MOVIMENTO', 0,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, DATEDIFF(DAY, DT_CADASTRO, GETDATE()), DATEDIFF(DAY, DT_CADASTRO, GETDATE()) FROM DBO.TBL_ENTIDADES WHERE (" & ds_Filtro_Sem_Movimento & ") AND CD_ENTIDADE NOT IN " & vbCrLf & _
                                        "(" & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_ENTRADAS		WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO	    WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_ENTRADAS WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_OUTRAS_SAIDAS   WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_PDV             WHERE (" & ds_Filtro_Entrada & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE" & vbCrLf & _
                                        ")")
                    Else

                        ' Same insert without the two "outras" sources in the NOT IN union,
                        ' matching the hidden other-notes option.
                        CnBanco.Execute("INSERT INTO dbo.TMP_HISTORICO_FATURAMENTO(CD_USUARIO,              CD_EMPRESA,             CD_FILIAL,          DS_ORIGEM,      X_SAIDA, NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, NR_DIAS_SEM_COMPRA,                    NR_DIAS_SEM_VENDA) " & _
                                        "SELECT					               " & Codigo_Usuario & " , " & Codigo_Empresa & ", " & Codigo_Filial & ", 'SEM MOVIMENTO', 0,       NR_PERIODICIDADE_VENDA, CD_ENTIDADE, DS_ENTIDADE, DATEDIFF(DAY, DT_CADASTRO, GETDATE()), DATEDIFF(DAY, DT_CADASTRO, GETDATE()) FROM DBO.TBL_ENTIDADES WHERE (" & ds_Filtro_Sem_Movimento & ") AND CD_ENTIDADE NOT IN " & vbCrLf & _
                                        "(" & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_ENTRADAS		WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO	    WHERE (" & ds_Filtro_Entrada & ") UNION " & vbCrLf & _
                                        "SELECT CD_ENTIDADE FROM DBO.SRE_HISTORICO_MOVIMENTACAO_PDV             WHERE (" & ds_Filtro_Entrada & ") GROUP BY CD_ENTIDADE, DS_ENTIDADE" & vbCrLf & _
                                        ")")
                    End If
            End Select

            ' Index 1 removes inactive entities after all inserts. This covers both movement rows
            ' and no-movement rows.
            If cmb_Entidades_Ativas.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Entidades Inativas"
                Application.DoEvents()

                ' Inactive means X_ATIVO = 0 in TBL_ENTIDADES. The CD_USUARIO condition keeps
                ' other users' rows untouched.
                CnBanco.Execute("DELETE FROM DBO.TMP_HISTORICO_FATURAMENTO WHERE CD_ENTIDADE IN (SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE X_ATIVO = 0) AND CD_USUARIO = " & Codigo_Usuario)
            End If

            ds_Filtro_Saida = String.Empty
            ds_Filtro_Entrada = String.Empty
            ds_Filtro_Sem_Movimento = String.Empty

            ' Loading_Fim is called before the row count, so it runs even when the method exits
            ' next without a report.
            Call Loading_Fim(False)

            ' When Busca_RecordCount returns False for this user's rows, the method stops without
            ' calling Relatorio. The status text then stays at the last step's message.
            If Not Busca_RecordCount("TMP_HISTORICO_FATURAMENTO", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            ' Relatorio is reached only after the table holds this user's rows for the chosen
            ' layout.
            Call Relatorio()

            ' The status is set to "Pronto." only on the path that produced a report.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception

            ' The error text includes the current method name found through reflection, and the
            ' form's name is passed along with it.
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Takes a semicolon-separated list of codes and returns the same list in canonical integer
    ''' form, still separated by semicolons. Callers then replace each ";" with " OR column = ", so
    ''' the result must contain only numbers and separators.
    ''' </summary>
    Private Function Lista_Codigos(ByVal ds_Codigos As String) As String
        ' Split keeps empty items. An empty input or a trailing ";" (as in "1;2;") yields an empty
        ' entry, which fails the parse below.
        Dim ds_Itens() As String = Split(ds_Codigos, ";")
        For i As Integer = 0 To ds_Itens.Length - 1
            Dim nr_Codigo As Long
            ' Each item is trimmed and must parse as a Long with an optional leading sign. Spaces
            ' inside a number, decimals, letters, empty items and values outside the Long range
            ' all raise an ArgumentException naming the item.
            If Not Long.TryParse(Trim(ds_Itens(i)), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, nr_Codigo) Then Throw New ArgumentException("Código inválido no filtro: " & ds_Itens(i))
            ' The item is rewritten in invariant form, so "007" becomes "7" and "+5" becomes "5".
            ' Duplicates are kept as they are.
            ds_Itens(i) = nr_Codigo.ToString(CultureInfo.InvariantCulture)
        Next
        ' Rejoining with ";" gives callers the normalized list. For example, " 1; 2 ;3" returns
        ' "1;2;3".
        Return Join(ds_Itens, ";")
    End Function

#End Region

End Class
