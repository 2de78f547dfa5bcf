' Builds four material reports on this form. Each routine reads the filter text boxes, turns them
' into a SQL WHERE clause, deletes the current user's rows from a temporary table, copies the
' matching rows from a source view into it tagged with Codigo_Usuario, and then calls Relatorio.
' Numeric filter boxes accept several codes separated by semicolons, and Valida_Lista_Numerica
' checks them before they are spliced into the SQL text. The status bar on frm_Principal is
' updated, with DoEvents, before each slow step. Any exception, including a rejected filter value,
' ends in the routine's Catch, which passes it to Trata_Erros along with the routine's name.
Imports ADODB

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks a semicolon-separated list of codes and returns it unchanged, so a caller can wrap it
    ''' inline while building the filter. For example, "10;25" passes, while "10;abc" throws
    ''' ArgumentException naming "abc".
    ''' </summary>
    Private Shared Function Valida_Lista_Numerica(ByVal valor As String) As String
        ' An empty piece, such as the one after a trailing semicolon in "10;", fails IsNumeric and
        ' also throws.
        For Each item As String In Split(valor, ";")
            If Not IsNumeric(item) Then
                Throw New ArgumentException("Valor inválido no filtro: " & item)
            End If
        Next
        ' The semicolons are kept here; callers that accept several codes replace them with OR
        ' clauses themselves.
        Return valor
    End Function

#Region "Estoque Movimentação Kardex Almoxarifado"
    ''' <summary>
    ''' Kardex stock-movement report. It is the only routine here that validates a date range, and
    ''' the only one that goes to the report without first checking Busca_RecordCount.
    ''' </summary>
    Private Sub Estoque_Movimentacao_Kardex_Almoxarifado()

        Try
            '#################################### INICIA FILTRO

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' Lets the form repaint so the new status text appears before the blocking work that
            ' follows.
            Application.DoEvents()

            ' Each failed check only flags its field through the ErrorProvider. The run stops
            ' further down, once every flag has been checked, so the user sees all the errors at
            ' once.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                 txt_DtInicial,
                 "Informe a Data Inicial.",
                 ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                 txt_DtFinal,
                 "Informe a Data Final.",
                 ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both texts parse, because CDate would throw on
            ' invalid text.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                       txt_DtInicial,
                       "Data Final inferior a Data Inicial.",
                       ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '#################################### VERIFICACOES EP

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' The CDate calls in the date filter below rely on this exit having stopped the
                ' run whenever either date failed IsDate.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '#################################### INICIO PROCESSO

            Loading_Inicia(False)

            '###################################################################################################################

            Dim filtro = ""

            ' Seeds the clause with a condition on its own, so that every optional filter after it
            ' can start with " AND ".
            filtro = "(CD_LANCAMENTO > 0)"

            If Not Trim(ed_Empresa.Text) = "" Then
                ' Company and branch are added as a single equality and are not expanded into OR
                ' clauses as the list filters below are.
                filtro = filtro & " AND (CD_EMPRESA = " & Valida_Lista_Numerica(ed_Empresa.Text) & ")"
            End If

            If Not Trim(ed_Filial.Text) = "" Then
                filtro = filtro & " AND (CD_FILIAL = " & Valida_Lista_Numerica(ed_Filial.Text) & ")"
            End If

            filtro = filtro & " AND (DT_LANCAMENTO BETWEEN "

            ' The dates are written as yyyy-MM-dd literals, so the SQL text does not depend on the
            ' machine's regional date format. BETWEEN includes both ends.
            filtro = filtro & "CONVERT(DATETIME, '" &
                              Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") &
                              "', 102)" &
                              " AND " &
                              "CONVERT(DATETIME, '" &
                              Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") &
                              "', 102)"
            filtro = filtro & ")"

            If Not Trim(txt_Produto.Text) = "" Then
                ' Turns the code list into alternatives. For example, "5;8" becomes (CD_MATERIAL =
                ' 5 OR CD_MATERIAL = 8). The outer parentheses keep the OR inside this AND term.
                filtro = filtro & " AND (CD_MATERIAL = " & Replace(Valida_Lista_Numerica(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Not Trim(txt_Almoxarifado.Text) = "" Then
                filtro = filtro & " AND (CD_ALMOXARIFADO = " & Replace(Valida_Lista_Numerica(txt_Almoxarifado.Text), ";", " OR CD_ALMOXARIFADO = ") & ")"
            End If

            If Not Trim(txt_SubGrupo.Text) = "" Then
                filtro = filtro & " AND (CD_SUBGRUPO = " & Replace(Valida_Lista_Numerica(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Not Trim(txt_Grupo.Text) = "" Then
                filtro = filtro & " AND (CD_GRUPO = " & Replace(Valida_Lista_Numerica(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Not Trim(txt_Marca.Text) = "" Then
                filtro = filtro & " AND (CD_MARCA = " & Replace(Valida_Lista_Numerica(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            If Not Trim(txt_Lote.Text) = "" Then
                filtro = filtro & " AND (CD_LOTE = " & Replace(Valida_Lista_Numerica(txt_Lote.Text), ";", " OR CD_LOTE = ") & ")"
            End If

            '######################################################################################################################
            If ckd_Origem.CheckedItems.Count > 0 Then
                ' The origin condition is added only when at least one origin is ticked; with none
                ' ticked, every origin passes.
                filtro = String.Format("{0} AND {1}", filtro, verificarOrigem())
            End If
            '######################################################################################################################

            ' VERIFICA KARDEX ALMOXARIFADO ############################################################################################
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears only this user's rows, so other users' data in the shared temporary table is
            ' left alone. Deleting first stops rows from an earlier run being mixed into this
            ' report.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_KARDEX_ALMOXARIFADO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Kardex Almoxarifado - Saída."
            Application.DoEvents()

            ' Columns pair by position, not by name: CD_LANCAMENTO lands in CD_TRANSFERENCIA and
            ' DT_LANCAMENTO lands in DT_TRANSFERENCIA. The user code is inserted as a literal on
            ' every row.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX_ALMOXARIFADO(CD_USUARIO, " &
                             "        CD_TRANSFERENCIA, CD_EMPRESA, CD_FILIAL, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_ALMOXARIFADO, DT_TRANSFERENCIA, NR_ENTRADA, NR_SAIDA, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, DS_FILIAL, CD_LOTE, DS_LOTE) " &
                             "SELECT 			                 " & Codigo_Usuario & ", " &
                             "CD_LANCAMENTO,    CD_EMPRESA, CD_FILIAL, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_ALMOXARIFADO, DT_LANCAMENTO,    NR_ENTRADA, NR_SAIDA, NR_DOCUMENTO, CD_ENTIDADE, DS_ENTIDADE, DS_FILIAL, CD_LOTE, DS_LOTE " &
                             "FROM DBO.SRE_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (" & filtro & ")")

            filtro = String.Empty

            Loading_Fim(False)

            '##################################################################################################################

            Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' GetCurrentMethod names this routine in the message, so the error report shows which
            ' report failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Materiais Fornecedor Detalhado"
    ''' <summary>
    ''' Report of materials and their suppliers. It filters the supplier view, stages the rows per
    ''' user and skips the report when nothing was staged.
    ''' </summary>
    Private Sub Materiais_Fornecedor_Detalhado()

        Try
            '#################################### INICIA FILTRO

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            '#################################### INICIO PROCESSO

            Loading_Inicia(False)

            '###################################################################################################################

            Dim filtro = ""

            ' A base condition that every row with a positive material code meets, so each filter
            ' that follows can append " AND ...".
            filtro = "(CD_MATERIAL > 0)"

            If Not Trim(txt_Produto.Text) = "" Then
                filtro = filtro & " AND (CD_MATERIAL = " & Replace(Valida_Lista_Numerica(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Not Trim(txt_Grupo.Text) = "" Then
                filtro = filtro & " AND (CD_GRUPO = " & Replace(Valida_Lista_Numerica(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Not Trim(txt_SubGrupo.Text) = "" Then
                filtro = filtro & " AND (CD_SUBGRUPO = " & Replace(Valida_Lista_Numerica(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Not Trim(txt_Marca.Text) = "" Then
                filtro = filtro & " AND (CD_MARCA = " & Replace(Valida_Lista_Numerica(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            If Not Trim(txt_Classificacao.Text) = "" Then
                filtro = filtro & " AND (CD_CLASSIFICACAO = " & Replace(Valida_Lista_Numerica(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") & ")"
            End If

            If Not Trim(txt_Fornecedor_Principal.Text) = "" Then
                filtro = filtro & " AND (CD_FORNECEDOR = " & Replace(Valida_Lista_Numerica(txt_Fornecedor_Principal.Text), ";", " OR CD_FORNECEDOR = ") & ")"
            End If

            If Not Trim(txt_Tipo_Item.Text) = "" Then
                ' The item type is text. Single quotes are doubled before each semicolon becomes a
                ' quoted alternative, so "A;B" gives (CD_TIPO_ITEM = 'A' OR CD_TIPO_ITEM = 'B').
                filtro = filtro & " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If

            ' The result is appended with no separator of its own, so it has to begin with its own
            ' connector or be empty.
            filtro = filtro & Get_Filtro_Material_Filial(Me)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Same per-user delete-then-insert order as the other reports, here on the supplier
            ' temporary table.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_FORNECEDOR WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()

            ' The user code is concatenated into the SELECT list, so each copied row carries the
            ' user's ID for the later delete and count.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_FORNECEDOR(CD_USUARIO, " &
                             "            CD_MATERIAL, CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_FORNECEDOR, CD_FORNECEDOR_PRINCIPAL) " &
                             "SELECT 			                     " & Codigo_Usuario & " , " &
                             "CD_MATERIAL, CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_FORNECEDOR, CD_FORNECEDOR_PRINCIPAL " &
                             "FROM DBO.SRE_REL_MATERIAIS_FORNECEDOR WHERE (" & filtro & ")")

            filtro = String.Empty

            Loading_Fim(False)

            ' When the count check fails, the routine returns before Relatorio and leaves the
            ' status text as it was instead of setting it to "Pronto.".
            If Not Busca_RecordCount("TMP_MATERIAIS_FORNECEDOR", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            '##################################################################################################################

            Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Material Agregado"
    ''' <summary>
    ''' Report of aggregated materials. It uses the same filter boxes as the supplier report but
    ''' does not add the branch filter.
    ''' </summary>
    Private Sub Material_Agregado()

        Try
            '#################################### INICIA FILTRO

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            '#################################### INICIO PROCESSO

            Loading_Inicia(False)

            '###################################################################################################################

            Dim filtro = ""

            filtro = "(CD_MATERIAL > 0)"

            If Not Trim(txt_Produto.Text) = "" Then
                filtro = filtro & " AND (CD_MATERIAL = " & Replace(Valida_Lista_Numerica(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Not Trim(txt_Grupo.Text) = "" Then
                filtro = filtro & " AND (CD_GRUPO = " & Replace(Valida_Lista_Numerica(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Not Trim(txt_SubGrupo.Text) = "" Then
                filtro = filtro & " AND (CD_SUBGRUPO = " & Replace(Valida_Lista_Numerica(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Not Trim(txt_Marca.Text) = "" Then
                filtro = filtro & " AND (CD_MARCA = " & Replace(Valida_Lista_Numerica(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            If Not Trim(txt_Classificacao.Text) = "" Then
                filtro = filtro & " AND (CD_CLASSIFICACAO = " & Replace(Valida_Lista_Numerica(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") & ")"
            End If

            If Not Trim(txt_Fornecedor_Principal.Text) = "" Then
                filtro = filtro & " AND (CD_FORNECEDOR = " & Replace(Valida_Lista_Numerica(txt_Fornecedor_Principal.Text), ";", " OR CD_FORNECEDOR = ") & ")"
            End If

            If Not Trim(txt_Tipo_Item.Text) = "" Then
                filtro = filtro & " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Removes this user's earlier rows before the new insert so the report only reflects
            ' the current filters.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_AGREGADOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()

            ' Copies the matching rows into the per-user aggregated-materials table; every column
            ' name matches its source except the added CD_USUARIO.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_AGREGADOS(CD_USUARIO, " &
                          "         CD_ITEM, CD_MATERIAL, CD_MATERIAL_AGREGADO, DS_OBS) " &
                          "SELECT 			                 " & Codigo_Usuario & " , " &
                          "CD_ITEM, CD_MATERIAL, CD_MATERIAL_AGREGADO, DS_OBS " &
                          "FROM DBO.SRE_REL_MATERIAIS_AGREGADOS WHERE (" & filtro & ")")

            filtro = String.Empty

            Loading_Fim(False)

            ' Stops before the report when the count check on this user's rows returns False.
            If Not Busca_RecordCount("TMP_MATERIAIS_AGREGADOS", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            '##################################################################################################################

            Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Ficha Tecnica"
    ''' <summary>
    ''' Technical-sheet report. Besides the usual material, group and subgroup filters, it can
    ''' filter by the component material listed on the sheet.
    ''' </summary>
    Private Sub Ficha_Tecnica()

        Try
            '#################################### INICIA FILTRO

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            '#################################### INICIO PROCESSO

            Loading_Inicia(False)

            '###################################################################################################################

            Dim filtro = "(CD_MATERIAL > 0)"

            If Not Trim(txt_Produto.Text) = "" Then
                filtro = filtro & " AND (CD_MATERIAL = " & Replace(Valida_Lista_Numerica(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Not Trim(txt_Grupo.Text) = "" Then
                filtro = filtro & " AND (CD_GRUPO = " & Replace(Valida_Lista_Numerica(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Not Trim(txt_SubGrupo.Text) = "" Then
                filtro = filtro & " AND (CD_SUBGRUPO = " & Replace(Valida_Lista_Numerica(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Not Trim(txt_ProdutoFichaTecnica.Text) = "" Then
                ' Expands the list the same way, for example "3;4" gives
                ' (CD_MATERIAL_FICHA_TECNICA = 3 OR CD_MATERIAL_FICHA_TECNICA= 4).
                filtro = filtro & " AND (CD_MATERIAL_FICHA_TECNICA = " & Replace(Valida_Lista_Numerica(txt_ProdutoFichaTecnica.Text), ";", " OR CD_MATERIAL_FICHA_TECNICA= ") & ")"
            End If

            ' Added last and with no separator, like the branch filter in the supplier report.
            filtro = filtro & Get_Filtro_Material_Filial(Me)

            ' VERIFICA FICHA TÉCNICA ############################################################################################
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_FICHA_TECNICA WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()

            ' Only the exact text "Sim" gives 1; any other selection, or none, gives 0. The flag
            ' is stored in a form-level field rather than sent in the SQL below.
            If cmbCustosAgregados.SelectedItem = "Sim" Then
                geraCustos = 1
            Else
                geraCustos = 0
            End If

            ' By position, the source column CD_CUSTO_AGREGADO is written into the temporary
            ' column CD_CUSTO_MATERIAL.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_FICHA_TECNICA(CD_USUARIO, " &
                             "         CD_ITEM, CD_MATERIAL, CD_MATERIAL_FICHA_TECNICA, NR_QUANTIDADE, VL_CUSTO, CD_CUSTO_MATERIAL) " &
                             "SELECT 			                     " & Codigo_Usuario & " , " &
                             "CD_ITEM, CD_MATERIAL, CD_MATERIAL_FICHA_TECNICA, NR_QUANTIDADE, VL_CUSTO, CD_CUSTO_AGREGADO " &
                             "FROM DBO.SRE_MATERIAIS_FICHA_TECNICA WHERE (" & filtro & ")")

            filtro = String.Empty

            Loading_Fim(False)

            ' An empty result ends the routine before Relatorio, as in the other staged reports.
            If Not Busca_RecordCount("TMP_MATERIAIS_FICHA_TECNICA", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            '##################################################################################################################

            Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
