' Builds and runs the "items without movement" stock report. It first checks the date range and
' that at least one origin is ticked. It then turns the form's filter fields into a SQL WHERE
' fragment and a CD_ORIGEM IN list. Next it deletes the current user's rows from TMP_KARDEX and
' refills them with materials that have no kardex entry between the two dates, taking each one's
' row from its most recent kardex date. An optional stock-location check and a row count follow,
' and only then does Relatorio show the report. Any exception goes to Trata_Erros tagged with the
' method name.
Imports System.Text.RegularExpressions
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    Private Sub Estoque_Movimentacao_Kardex_Sem_Movimento()

        Try

            ' DoEvents lets the status bar repaint before the synchronous database work below
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each failed check only marks its field through Provider_Erro and does not return, so
            ' all date problems are flagged in one pass before the single gate below.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both texts parse, because CDate on a non-date would
            ' throw and land in the Catch instead of marking the field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This gate must come before the CDate calls further down. It returns while any field
            ' still carries an error and moves the focus to the first one.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' With no origin ticked, the IN list below would be empty. The method stops here with
            ' the same "nothing found" message users see for empty results.
            If ckd_Origem.CheckedItems.Count < 1 Then
                MsgBox(String.Format("Nenhum Registro Localizado. {0} Verifique seus Critérios de Pesquisa.", Chr(13)), vbApplicationModal + vbInformation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Dt_Base_Inicial As Date = CDate(txt_DtInicial.Text)
            Dim Dt_Base_Final As Date = CDate(txt_DtFinal.Text)

            Call Loading_Inicia(False)

            Dim WHR_Filtrar As String = ""

            ' The fragment starts with AND because it is appended straight after the closing
            ' parenthesis of the INSERT's "DT_LANCAMENTO IN (…)" condition. Every later piece must
            ' also start with AND.
            WHR_Filtrar = " AND (DBO.TBL_MATERIAIS.CD_MATERIAL > 0)"

            'Localiza todos os itens que não tiveram movimentações no período
            WHR_Filtrar = String.Format(" {0} AND ((SELECT COUNT(*) FROM TBL_MATERIAIS_KARDEX_ESTOQUE WHERE TBL_MATERIAIS_KARDEX_ESTOQUE.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL AND DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '{1}', 102) AND CONVERT(DATETIME, '{2}', 102)) <= 0)", WHR_Filtrar, Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd"))
            ' This condition is added only when the combo text matches exactly. Non-digits are
            ' stripped from the day count, so "3 0d" becomes 30. It then keeps rows whose kardex
            ' date is at least that many days before the final date: with 30, a row 45 days
            ' earlier passes and one 10 days earlier does not.
            If cmb_Data_Filtrar.Text.Equals("Dias sem Movimento") Then
                If Not String.IsNullOrWhiteSpace(Trim(txt_diasSemMovimento.Text)) Then
                    WHR_Filtrar = String.Format(" {0} AND ((DATEDIFF (DD , CONVERT(DATETIME, DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.DT_LANCAMENTO, 102) , CONVERT(DATETIME, ' {1} ', 102))) >= {2} )", WHR_Filtrar, Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd"), Regex.Replace(txt_diasSemMovimento.Text, "[^0-9]", ""))
                End If
            End If


            ' Each code filter follows the same pattern. Everything except digits and semicolons
            ' is removed, outer semicolons are trimmed, and each inner semicolon becomes an OR on
            ' the same column. For example, "1; 3;" becomes "1;3" and then "(CD_EMPRESA = 1 OR
            ' CD_EMPRESA = 3)". The parentheses keep the OR group from breaking the AND chain, and
            ' a field left empty or with no digits adds nothing.
            If Not String.IsNullOrWhiteSpace(Regex.Replace(ed_Empresa.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_EMPRESA = {1})", WHR_Filtrar, Replace(Regex.Replace(ed_Empresa.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_EMPRESA = "))
            End If

            ' Branch codes filter on the kardex row's CD_FILIAL, the same row that the INSERT
            ' joins to the company, branch and stock tables.
            If Not String.IsNullOrWhiteSpace(Regex.Replace(ed_Filial.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_FILIAL = {1})", WHR_Filtrar, Replace(Regex.Replace(ed_Filial.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_FILIAL = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_Produto.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.CD_MATERIAL = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_Produto.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS.CD_MATERIAL = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_SubGrupo.Text, "[^0-9;]", "").Trim(";"c)) Then
                ' Subgroup and group codes test columns from the LEFT JOINed subgroup and group
                ' tables. Once either is set, materials with no matching subgroup or group drop
                ' out.
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_SubGrupo.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_Grupo.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS_GRUPO.CD_GRUPO = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_Grupo.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS_GRUPO.CD_GRUPO = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_Marca.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.CD_MARCA = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_Marca.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS.CD_MARCA = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_Classificacao.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.CD_CLASSIFICACAO = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_Classificacao.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS.CD_CLASSIFICACAO = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_Entidade.Text, "[^0-9;]", "").Trim(";"c)) Then
                ' The supplier filter uses the material's own CD_FORNECEDOR column, not the kardex
                ' entity; the INSERT writes CD_ENTIDADE as 0 anyway.
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.CD_FORNECEDOR = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_Entidade.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS.CD_FORNECEDOR = "))
            End If

            If Not String.IsNullOrWhiteSpace(Regex.Replace(txt_Localizacao_Estoque_Cadastro.Text, "[^0-9;]", "").Trim(";"c)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.CD_LOCALIZACAO_ESTOQUE_CADASTRO = {1})", WHR_Filtrar, Replace(Regex.Replace(txt_Localizacao_Estoque_Cadastro.Text, "[^0-9;]", "").Trim(";"c), ";", " OR DBO.TBL_MATERIAIS.CD_LOCALIZACAO_ESTOQUE_CADASTRO = "))
            End If

            ' Text filters keep every character. Single quotes are doubled so the value stays one
            ' SQL literal, and semicolons split the value into alternatives: "A;B" yields
            ' "(CD_TIPO_ITEM = 'A' OR CD_TIPO_ITEM = 'B')", and O'X becomes 'O''X'.
            If Not String.IsNullOrWhiteSpace(Trim(txt_Tipo_Item.Text)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.CD_TIPO_ITEM = '{1}')", WHR_Filtrar, Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR DBO.TBL_MATERIAIS.CD_TIPO_ITEM = '"))
            End If

            If Not String.IsNullOrWhiteSpace(Trim(txt_Localizacao_Estoque.Text)) Then
                WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.DS_LOCALIZACAO_ESTOQUE = '{1}')", WHR_Filtrar, Replace(Replace(txt_Localizacao_Estoque.Text, "'", "''"), ";", "' OR DBO.TBL_MATERIAIS.DS_LOCALIZACAO_ESTOQUE = '"))
            End If

            ' Only indexes 0 and 1 restrict on X_ATIVO. Any other selection, including no
            ' selection (-1), leaves both active and inactive materials in.
            Select Case cmb_Status_Produto.SelectedIndex
                Case 0 ' Ativo
                    WHR_Filtrar = String.Format(" {0} AND (DBO.TBL_MATERIAIS.X_ATIVO = 1)", WHR_Filtrar)
                Case 1 ' Inativo
                    WHR_Filtrar = String.Format(" {0}  AND (DBO.TBL_MATERIAIS.X_ATIVO = 0)", WHR_Filtrar)
                Case Else
            End Select

            ' Each ticked origin item adds a fixed CD_ORIGEM code. Some items add the same code as
            ' another (3 and 4 both add 5, 8 and 10 both add 43), and repeated values in an IN
            ' list have no effect. Each step yields ", a, b" with a leading comma after Trim.
            Dim WHR_FILTRAR_TIPO_DOCTO As String = ""

            ' On the first hit, Format gives " , 1" and Trim turns it into ", 1". Later hits keep
            ' adding ", n" to the end.
            If ckd_Origem.GetItemChecked(0) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 1", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(1) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 2", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(2) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 4", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(3) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 5", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(4) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 5", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(5) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 42", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(7) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 41", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(8) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 43", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(9) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 46", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(10) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 43", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(11) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 44", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(12) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 47", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(13) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 100", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(14) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 48", WHR_FILTRAR_TIPO_DOCTO))

            If ckd_Origem.GetItemChecked(15) Then WHR_FILTRAR_TIPO_DOCTO = Trim(String.Format(" {0}, 49", WHR_FILTRAR_TIPO_DOCTO))

            If Not String.IsNullOrWhiteSpace(Trim(WHR_FILTRAR_TIPO_DOCTO)) Then

                WHR_FILTRAR_TIPO_DOCTO = Trim(WHR_FILTRAR_TIPO_DOCTO)
                ' Dropping the first character removes the leading comma, so ", 1, 2" becomes " 1,
                ' 2" and then "CD_ORIGEM IN ( 1, 2)". This filter applies to the kardex row that
                ' the INSERT keeps, not to the no-movement count.
                WHR_FILTRAR_TIPO_DOCTO = WHR_FILTRAR_TIPO_DOCTO.Substring(1, WHR_FILTRAR_TIPO_DOCTO.Length - 1)

                WHR_FILTRAR_TIPO_DOCTO = String.Format(" AND DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_ORIGEM IN ({0})", WHR_FILTRAR_TIPO_DOCTO)

            End If


            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only this user's rows are deleted, so other users' report data in the shared temp
            ' table stays intact. This must run before the INSERT, or old rows would mix into the
            ' new report.
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_KARDEX WHERE (CD_USUARIO = {0})", Codigo_Usuario))

            ' The INSERT below writes fixed values for fields this report does not use: zeros for
            ' entity, CME, origin, entry and item, '0' and empty strings for their descriptions.
            ' It stores the initial date as yyMMdd in all three date columns. The unit,
            ' last-purchase and average-cost values are copied from the material and stock tables.
            frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque"
            ' In the INSERT's WHERE, a kardex row is kept only when its date equals the latest
            ' kardex date found for its material among rows that share a stock record's company
            ' and branch. WHR_Filtrar and the origin list are then ANDed on.
            Application.DoEvents()

            ' Não retirar esses campos abaixo 
            CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX( CD_USUARIO," &
                                                     "                                  CD_EMPRESA," &
                                                     "                                  CD_FILIAL, CD_ENTIDADE, CD_CME," &
                                                     "                         CD_GRUPO," &
                                                     "                            CD_SUBGRUPO," &
                                                     "                         DS_GRUPO," &
                                                     "                            DS_SUBGRUPO," &
                                                     "                   CD_MATERIAL," &
                                                     "                   DS_MATERIAL," &
                                                     "                   CD_IDENTIFICACAO, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM," &
                                                     "  DS_ORIGEM," &
                                                     "                  DS_EMPRESA," &
                                                     "                          DS_FILIAL, DS_ENTIDADE," &
                                                     "  DS_CME," &
                                                     "                           DS_UNIDADE," &
                                                     "                                      DT_LANCAMENTO," &
                                                     "                                        DT_CADASTRO," &
                                                     "                                          DT_KARDEX," &
                                                     "                VL_UNITARIO," &
                                                     "                          VL_CUSTO_OPERACAO," &
                                                     "                          VL_CUSTO_MEDIO) " &
                         String.Format("SELECT DISTINCT " &
                         "      {0}, DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_EMPRESA, DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_FILIAL, " &
                         "          0,      0, DBO.TBL_MATERIAIS_GRUPO.CD_GRUPO, DBO.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO, DBO.TBL_MATERIAIS_GRUPO.DS_GRUPO, DBO.TBL_MATERIAIS_SUBGRUPO.DS_SUBGRUPO, DBO.TBL_MATERIAIS.CD_MATERIAL, DBO.TBL_MATERIAIS.DS_MATERIAL, DBO.TBL_MATERIAIS.CD_IDENTIFICACAO,         0,             0,       0, " &
                         "       '0', DBO.TBL_EMPRESAS.DS_EMPRESA, DBO.TBL_EMPRESAS_FILIAIS.DS_FILIAL, " &
                         "         '',      '', DBO.TBL_MATERIAIS_UNIDADE.DS_ABREVIATURA, '{1}', '{2}', '{3}', DBO.TBL_MATERIAIS.VL_VENDA, DBO.TBL_MATERIAIS_ESTOQUE.VL_ULTIMA_COMPRA, DBO.TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO ",
                         Codigo_Usuario, Format(CDate(txt_DtInicial.Text), "yyMMdd"), Format(CDate(txt_DtInicial.Text), "yyMMdd"), Format(CDate(txt_DtInicial.Text), "yyMMdd")) &
                         "FROM DBO.TBL_MATERIAIS " &
                         "LEFT JOIN DBO.TBL_MATERIAIS_SUBGRUPO ON DBO.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO = DBO.TBL_MATERIAIS.CD_SUBGRUPO " &
                         "LEFT JOIN DBO.TBL_MATERIAIS_UNIDADE ON DBO.TBL_MATERIAIS.CD_UNIDADE = DBO.TBL_MATERIAIS_UNIDADE.CD_UNIDADE " &
                         "LEFT JOIN DBO.TBL_MATERIAIS_GRUPO ON DBO.TBL_MATERIAIS_GRUPO.CD_GRUPO = DBO.TBL_MATERIAIS_SUBGRUPO.CD_GRUPO " &
                         "LEFT JOIN TBL_MATERIAIS_KARDEX_ESTOQUE ON DBO.TBL_MATERIAIS.CD_MATERIAL = DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_MATERIAL " &
                         "LEFT JOIN DBO.TBL_EMPRESAS ON DBO.TBL_EMPRESAS.CD_EMPRESA = DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_EMPRESA " &
                         "LEFT JOIN TBL_EMPRESAS_FILIAIS ON DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL AND DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_EMPRESA = DBO.TBL_EMPRESAS_FILIAIS.CD_EMPRESA " &
                         "LEFT JOIN DBO.TBL_MATERIAIS_ESTOQUE ON DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_MATERIAL = DBO.TBL_MATERIAIS_ESTOQUE.CD_MATERIAL And DBO.TBL_MATERIAIS_ESTOQUE.CD_EMPRESA = DBO.TBL_EMPRESAS.CD_EMPRESA And DBO.TBL_MATERIAIS_ESTOQUE.CD_FILIAL = DBO.TBL_EMPRESAS_FILIAIS.CD_FILIAL " &
                         "WHERE DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.DT_LANCAMENTO IN " &
                         "(SELECT MAX(DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.DT_LANCAMENTO) " &
                         "FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                         "WHERE DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_MATERIAL IN(DBO.TBL_MATERIAIS_ESTOQUE.CD_MATERIAL) AND DBO.TBL_MATERIAIS_ESTOQUE.CD_EMPRESA = DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_EMPRESA AND DBO.TBL_MATERIAIS_ESTOQUE.CD_FILIAL = DBO.TBL_MATERIAIS_KARDEX_ESTOQUE.CD_FILIAL " &
                         "GROUP BY CD_MATERIAL)" & String.Format("{0} {1}", WHR_Filtrar, WHR_FILTRAR_TIPO_DOCTO))

            ' Apaga filtro SQL utilizado acima
            WHR_Filtrar = String.Empty

            ' Ends the loading indicator started before the filters were built, before the
            ' location check and report steps, which run on their own.
            Call Loading_Fim(False)

            ' The location check runs after TMP_KARDEX is filled and before the count below, and
            ' only if at least one of corridor, shelf, box or side has text.
            If Trim(txt_Corredor.Text) <> "" Or Trim(txt_Estante.Text) <> "" Or Trim(txt_Box.Text) <> "" Or Trim(txt_Lado.Text) <> "" Then
                Verifica_Localizacao_Estoque_Filial()
            End If

            ' The report opens only when this user still has rows in TMP_KARDEX. Otherwise the
            ' method returns here and the status bar is not set to "Pronto.".
            If Not Busca_RecordCount("TMP_KARDEX", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub

        Catch ex As Exception
            ' The message sent to Trata_Erros carries the exception text plus this method's name,
            ' taken through reflection at run time.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
