' Builds the material reports behind this form: cadastro, agrotóxicos, lotes and almoxarifado
' transfers. Cadastro, Lotes and Transferencia_Almoxarifado validate the date fields through
' frm_Principal.ErrorProvider and turn the filter boxes into a SQL WHERE text. They then replace
' the current user's rows in a TMP_ table, keyed by Codigo_Usuario, before calling Relatorio("").
' Agrotoxico writes no table; it builds a Crystal Reports selection formula and hands it over in
' Ds_Formula_Relatorio. Semicolon-separated code lists are cleaned by Lista_Codigos, and text
' values are quoted by Texto_Sql.
Imports System.Drawing.Printing
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalizes a ";"-separated list so each piece is a plain number before it is pasted into SQL
    ''' or a Crystal formula. Val reads the leading numeric part, and the result is written with the
    ''' invariant culture so the decimal point never becomes a comma.
    ''' </summary>
    Private Function Lista_Codigos(ByVal Valor As String) As String
        Dim Partes() As String = Split(Valor, ";")
        For I As Integer = 0 To UBound(Partes)
            ' Worked example: "3; 5x;" splits into "3", " 5x" and "". Val gives 3, 5 and 0, so the
            ' function returns "3;5;0". An empty or non-numeric piece becomes 0 rather than
            ' raising an error.
            Partes(I) = Val(Partes(I)).ToString(Globalization.CultureInfo.InvariantCulture)
        Next
        Return Join(Partes, ";")
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal; for example,
    ''' O'Brien becomes O''Brien. Semicolons are left alone, so callers can still split the result
    ''' into several literals.
    ''' </summary>
    Private Function Texto_Sql(ByVal Valor As String) As String
        Return Replace(Valor, "'", "''")
    End Function

    ''' <summary>
    ''' Fills TMP_MATERIAIS_CADASTRO with the codes of the materials that match every filled filter
    ''' for the current user, optionally drops those with no stock, then opens the report. The date
    ''' range is optional here; only when both dates parse is their order checked and a date
    ''' condition added.
    ''' </summary>
    Private Sub Cadastro()
        Try
            If IsDate(Me.txt_DtInicial.Text) And IsDate(Me.txt_DtFinal.Text) Then
                If CDate(Me.txt_DtFinal.Text) < CDate(Me.txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Any error set above, or one already on the form, stops the run before the loading
            ' screen starts and before any table is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            Dim Filtro As String = String.Empty
            Dim Filtro_Estoque As String = String.Empty

            ' The always-true seed lets every following condition be appended as " AND (...)"
            ' without checking whether it is the first one.
            Filtro = "(CD_MATERIAL > 0)"

            If IsDate(Me.txt_DtInicial.Text) And IsDate(Me.txt_DtFinal.Text) Then
                ' Index 0 of the combo filters on the registration date; any other index,
                ' including no selection, filters on the update date.
                If cmb_Filtrar_Data_Atualizacao.SelectedIndex = 0 Then
                    ' Dates are written in a fixed yyyy-MM-dd form, so the SQL text does not
                    ' depend on the culture of the PC.
                    Filtro = Filtro & " AND (DT_CADASTRO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Else
                    Filtro = Filtro & " AND (DT_ATUALIZACAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                End If
            End If

            If Trim(txt_Produto.Text) <> "" Then
                ' Worked example: txt_Produto "10;20" gives " AND (CD_MATERIAL = 10 OR CD_MATERIAL
                ' = 20)". The outer parentheses keep the ORs from escaping into the AND chain.
                ' Codes that are not numbers reach the query as 0.
                Filtro = Filtro & " AND (CD_MATERIAL = " & Replace(Lista_Codigos(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If
            If Trim(txt_Grupo.Text) <> "" Then
                Filtro = Filtro & " AND (CD_GRUPO = " & Replace(Lista_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If
            If Trim(txt_SubGrupo.Text) <> "" Then
                Filtro = Filtro & " AND (CD_SUBGRUPO = " & Replace(Lista_Codigos(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If
            If Trim(txt_Marca.Text) <> "" Then
                Filtro = Filtro & " AND (CD_MARCA = " & Replace(Lista_Codigos(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If
            If Trim(txt_Classificacao.Text) <> "" Then
                Filtro = Filtro & " AND (CD_CLASSIFICACAO = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") & ")"
            End If
            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FORNECEDOR = " & Replace(Lista_Codigos(txt_Fornecedor_Principal.Text), ";", " OR CD_FORNECEDOR = ") & ")"
            End If
            If Trim(txt_Tipo_Item.Text) <> "" Then
                ' Text codes are quoted rather than run through Val. For example, "A;B" becomes
                ' (CD_TIPO_ITEM = 'A' OR CD_TIPO_ITEM = 'B'), and a quote inside a value is
                ' doubled first by Texto_Sql.
                Filtro = Filtro & " AND (CD_TIPO_ITEM = '" & Replace(Texto_Sql(txt_Tipo_Item.Text), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If
            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                Filtro = Filtro & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(Lista_Codigos(txt_Localizacao_Estoque_Cadastro.Text), ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
            End If
            If Trim(txt_Localizacao_Estoque.Text) <> "" Then
                Filtro = Filtro & " AND (DS_LOCALIZACAO_ESTOQUE = '" & Replace(Texto_Sql(txt_Localizacao_Estoque.Text), ";", "' OR DS_LOCALIZACAO_ESTOQUE = '") & "')"
            End If
            ' For the PIS and COFINS combos, index 1 keeps the non-exempt items (flag 0) and index
            ' 2 keeps the exempt ones (flag 1). Index 0 or no selection adds no condition.
            Select Case Me.cmb_IsentoPis.SelectedIndex
                Case 1
                    Filtro = Filtro & " AND (X_ISENTO_PIS = 0)"
                Case 2
                    Filtro = Filtro & " AND (X_ISENTO_PIS = 1)"
            End Select
            Select Case Me.cmb_IsentoCofins.SelectedIndex
                Case 1
                    Filtro = Filtro & " AND (X_ISENTO_COFINS = 0)"
                Case 2
                    Filtro = Filtro & " AND (X_ISENTO_COFINS = 1)"
            End Select
            ' This combo is inverted against the two above: index 0 keeps active items and index 1
            ' inactive ones. Any other index keeps both.
            Select Case Me.cmb_Status_Produto.SelectedIndex
                Case 0
                    Filtro = Filtro & " AND (X_ATIVO = 1)"
                Case 1
                    Filtro = Filtro & " AND (X_ATIVO = 0)"
            End Select

            ' Whatever Get_Filtro_Material_Filial returns is concatenated with no separator, so
            ' any condition it adds must bring its own connector.
            Filtro = Filtro & Get_Filtro_Material_Filial(Me)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' DoEvents lets the status bar repaint before the blocking Execute calls below.
            Application.DoEvents()

            ' Only this user's rows are cleared, so each run starts from an empty set while other
            ' users' rows in the shared table stay intact.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_CADASTRO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gravando Materiais."
            Application.DoEvents()

            ' The material codes are copied straight from SEL_MATERIAIS under the built filter,
            ' tagged with Codigo_Usuario. These rows are the set the report runs on.
            CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_CADASTRO(CD_USUARIO, " & _
                            "        CD_MATERIAL) SELECT " & _
                            "			                " & Codigo_Usuario & ", CD_MATERIAL " & _
                            " FROM DBO.SEL_MATERIAIS " & _
                            "WHERE (" & Filtro & ")")

            Filtro_Estoque = ""

            ' This is a separate filter for the stock table; filial and empresa apply only to the
            ' stock check, not to the material selection above.
            Filtro_Estoque = "(NR_ESTOQUE_DISPONIVEL <= 0)"

            If Trim(Me.ed_Filial.Text) <> "" Then
                Filtro_Estoque = Filtro_Estoque & " AND (CD_FILIAL = " & Replace(Lista_Codigos(Me.ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If
            If Trim(Me.ed_Empresa.Text) <> "" Then
                Filtro_Estoque = Filtro_Estoque & " AND (CD_EMPRESA = " & Replace(Lista_Codigos(Me.ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If cmb_Exibir_Produtos_Sem_Estoque.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
                Application.DoEvents()

                ' With index 1 selected, a material is removed from this user's set if any stock
                ' row matching the filter shows 0 or less available. For example, material 7 with
                ' a row at -2 in filial 1 is dropped when filial 1 is filtered.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_CADASTRO WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") AND CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_ESTOQUE WHERE " & Filtro_Estoque & ")")
            End If

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The report is opened only after the temporary rows have been written and the loading
            ' screen has closed.
            Call Relatorio("")
        Catch ex As Exception
            ' The current method's name is appended so the error message tells which report
            ' routine failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Crystal Reports selection formula over SEL_MATERIAIS_AGROTOXICOS from the product,
    ''' group, subgroup, brand and classification lists. No database table is filled, and no date is
    ''' checked.
    ''' </summary>
    Private Sub Agrotoxico()
        Try
            Call Loading_Inicia(False)

            Dim Filtro As String = String.Empty

            ' Fields use Crystal's {VIEW.FIELD} syntax because this text is evaluated by the
            ' report engine, not by SQL Server.
            Filtro = "{SEL_MATERIAIS_AGROTOXICOS.CD_MATERIAL} > 0"

            If Trim(txt_Produto.Text) <> "" Then
                ' The product text goes through Lista_Codigos, so each ";" piece reaches the
                ' formula as a number.
                Filtro = Filtro & " AND ({SEL_MATERIAIS_AGROTOXICOS.CD_MATERIAL} = " & Replace(Lista_Codigos(txt_Produto.Text), ";", " OR {SEL_MATERIAIS_AGROTOXICOS.CD_MATERIAL} = ") & ")"
            End If

            ' Group, subgroup, brand and classification take a list such as "3;5" the same way.
            If Trim(txt_Grupo.Text) <> "" Then
                Filtro = Filtro & " AND ({SEL_MATERIAIS_AGROTOXICOS.CD_GRUPO} = " & Replace(Lista_Codigos(txt_Grupo.Text), ";", " OR {SEL_MATERIAIS_AGROTOXICOS.CD_GRUPO} = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                Filtro = Filtro & " AND ({SEL_MATERIAIS_AGROTOXICOS.CD_SUBGRUPO} = " & Replace(Lista_Codigos(txt_SubGrupo.Text), ";", " OR {SEL_MATERIAIS_AGROTOXICOS.CD_SUBGRUPO} = ") & ")"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                Filtro = Filtro & " AND ({SEL_MATERIAIS_AGROTOXICOS.CD_MARCA} = " & Replace(Lista_Codigos(txt_Marca.Text), ";", " OR {SEL_MATERIAIS_AGROTOXICOS.CD_MARCA} = ") & ")"
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                Filtro = Filtro & " AND ({SEL_MATERIAIS_AGROTOXICOS.CD_CLASSIFICACAO} = " & Replace(Lista_Codigos(txt_Classificacao.Text), ";", " OR {SEL_MATERIAIS_AGROTOXICOS.CD_CLASSIFICACAO} = ") & ")"
            End If

            ' The filial part is built for the same view name, so its fields match the ones used
            ' above.
            Filtro = Filtro & ObterFiltroMaterialFilialRelatorio("SEL_MATERIAIS_AGROTOXICOS")

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Relatorio receives no filter argument; the formula reaches it through the shared
            ' Ds_Formula_Relatorio field, so this assignment must come before the call.
            Ds_Formula_Relatorio = Filtro

            Call Relatorio("")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills TMP_LOTES with the lot codes from SEL_LOTES that match the filters and opens the
    ''' report. Unlike Cadastro, both dates are mandatory even when the layout does not filter by
    ''' date.
    ''' </summary>
    Private Sub Lotes()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each missing date is flagged on its own box. The order check below runs only when
            ' both dates parse, so an empty box never reaches CDate.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(Me.txt_DtInicial.Text) And IsDate(Me.txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            '------------------------------------------------------------------------------------------------------------------
            '----------------------------------LIMPA TEMPORÁRIAS E GERA DADOS NO BD -------------------------------------------
            '---------------------------------------------------------------------------------------------------------------
            Dim Filtro As String = "(CD_LOTE > 0)"

            Select Case cmb_Layout.Text

                Case "Data Vencimento"
                    Filtro = Filtro & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Case "Todos"


            End Select

            If Trim(txt_Entidade.Text) <> "" Then
                ' The entity box filters by supplier code, using the same numeric list rule as the
                ' other code boxes.
                Filtro = Filtro & " AND (CD_FORNECEDOR = " & Replace(Lista_Codigos(txt_Entidade.Text), ";", " OR CD_FORNECEDOR = ") & ")"
            End If

            If Trim(txt_Lote.Text) <> "" Then
                Filtro = Filtro & " AND (CD_LOTE = " & Replace(Lista_Codigos(txt_Lote.Text), ";", " OR CD_LOTE = ") & ")"
            End If

            If Trim(Me.ed_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Replace(Lista_Codigos(Me.ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(Me.ed_Empresa.Text) <> "" Then
                Filtro = Filtro & " AND (CD_EMPRESA = " & Replace(Lista_Codigos(Me.ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' This user's previous lots are deleted before the insert, so a rerun does not add to
            ' the earlier result.
            CnBanco.Execute("DELETE FROM DBO.TMP_LOTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gravando Lotes."
            Application.DoEvents()

            ' Only the lot codes are stored; the rest of the lot data is not copied into this
            ' table.
            CnBanco.Execute("INSERT INTO dbo.TMP_LOTES(CD_USUARIO, " & _
                            "         CD_LOTE) SELECT " & _
                            "			   " & Codigo_Usuario & " , CD_LOTE FROM DBO.SEL_LOTES WHERE (" & Filtro & ")")
            Filtro = String.Empty

            Call Loading_Fim(False)


            '---------------------------------------------------------------------------------------------------------------
            '-------------------------------------CONFIGURAÇÕES DO RELATÓRIO--------------------------------------------------
            '---------------------------------------------------------------------------------------------------------------


            If Not Busca_RecordCount("TMP_LOTES", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            ' This line is reached only when Busca_RecordCount returns True for this user's
            ' TMP_LOTES rows. Otherwise the sub exits after the loading screen has closed, and the
            ' status text stays as it was last set.
            Call Relatorio("")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the almoxarifado transfers within the mandatory date range, optionally limited to
    ''' some products, into the user's temporary table, then opens the report.
    ''' </summary>
    Private Sub Transferencia_Almoxarifado()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            If Not IsDate(Me.txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(Me.txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            '------------------------------------------------------------------------------------------------------------------
            '----------------------------------LIMPA TEMPORÁRIAS E GERA DADOS NO BD -------------------------------------------
            '---------------------------------------------------------------------------------------------------------------
            Dim Filtro As String = ""

            Filtro = "(CD_TRANSFERENCIA > 0)"

            ' No date check guards this line: the validation gate above has already ensured that
            ' both dates parse, so CDate cannot fail here.
            Filtro = Filtro & " AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"


            If Trim(txt_Produto.Text) <> "" Then
                Filtro = Filtro & " AND (CD_MATERIAL = " & Replace(Lista_Codigos(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Transferências."
            Application.DoEvents()

            ' The insert and select column lists are matched by position, so adding or reordering
            ' a column means changing both lists in the same way.
            CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS(CD_USUARIO, " & _
                            "        CD_TRANSFERENCIA, CD_EMPRESA, CD_FILIAL, CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_ALMOXARIFADO_SAIDA, CD_ALMOXARIFADO_ENTRADA, DS_OBS, DT_TRANSFERENCIA, NR_QUANTIDADE) SELECT " & _
                            "			                                   " & Codigo_Usuario & ", CD_TRANSFERENCIA, CD_EMPRESA, CD_FILIAL, CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_ALMOXARIFADO_SAIDA, CD_ALMOXARIFADO_ENTRADA, DS_OBS, DT_TRANSFERENCIA, NR_QUANTIDADE" & _
                            " FROM DBO.SRE_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS WHERE (" & Filtro & ")")
            Filtro = String.Empty

            Call Loading_Fim(False)


            '---------------------------------------------------------------------------------------------------------------
            '-------------------------------------CONFIGURAÇÕES DO RELATÓRIO--------------------------------------------------
            '---------------------------------------------------------------------------------------------------------------


            If Not Busca_RecordCount("TMP_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            ' As in Lotes, the report opens only when Busca_RecordCount returns True for this
            ' user's rows, and the status shows "Pronto." only on this path.
            Call Relatorio("")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
