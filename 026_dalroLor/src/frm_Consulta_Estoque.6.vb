' Loads two detail grids for one product on the stock query form: its stock locations per branch
' and its identification codes. Both methods take the product code from the product box when it is
' numeric, otherwise from the current row of the main stock grid. They then build a SQL WHERE
' clause from the other filter boxes and fill a dataset through Set_Data_Pesquisa. Each result is
' bound to its own grid through its own BindingSource, and the shared navigator bar follows
' whichever grid was loaded last.
Imports System.Reflection
Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the branch stock-location grid for one product, also applying company, branch,
    ''' classification, text and location filters.
    ''' </summary>
    Private Sub Get_Estoque_Localizacao_Filial()
        Try
            Dim Sql_Filter As String
            Dim X_Produto As String = ""

            ' A typed code takes priority; the grid's current row is the fallback, and an empty
            ' grid ends the method silently.
            If IsNumeric(txt_Produto.Text) Then
                X_Produto = txt_Produto.Text
            Else
                If dgv_Estoque.RowCount <= 0 Then
                    Exit Sub
                End If
                X_Produto = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
            End If
            ' The grid cell is checked again here, because it may not hold a number.
            If Not IsNumeric(X_Produto) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização do Estoque."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            ' "(CD_MATERIAL > 0)" gives every later clause a leading term, so each one can start
            ' with " AND ".
            Sql_Filter = "(CD_MATERIAL > 0)"
            Sql_Filter = Sql_Filter & " AND (CD_MATERIAL = " & X_Produto & ")"
            If IsNumeric(txt_Empresa.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If
            If IsNumeric(txt_Filial.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If
            If IsNumeric(txt_Grupo.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
            End If
            If IsNumeric(txt_SubGrupo.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            End If
            If IsNumeric(txt_Marca.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_MARCA = " & txt_Marca.Text & ")"
            End If
            If (Trim(txt_Nome_Produto.Text) <> "") Then
                ' Single quotes are doubled so the text stays inside the SQL literal, e.g. D'Agua
                ' becomes D''Agua, and the % wildcards match it anywhere in the description.
                Sql_Filter = Sql_Filter & " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            End If
            If (Trim(txt_Cor.Text) <> "") Then
                Sql_Filter = Sql_Filter & " AND (DS_COR Like '%" & Replace(txt_Cor.Text, "'", "''") & "%')"
            End If
            If (Trim(txt_Tamanho.Text) <> "") Then
                Sql_Filter = Sql_Filter & " AND (DS_TAMANHO Like '%" & Replace(txt_Tamanho.Text, "'", "''") & "%')"
            End If

            If (Trim(txt_Corredor.Text) <> "") Then
                frm_Principal.st_Status.Text = "Aguarde... Filtrando Localização Corredor - " & txt_Corredor.Text
                Application.DoEvents()

                ' Each location filter wraps the whole filter built so far inside its subquery.
                ' With Corredor A and Estante 3, the Estante subquery's WHERE contains the
                ' Corredor subquery, so the string roughly doubles with each location box filled.
                Sql_Filter = Sql_Filter & " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (DS_CORREDOR = '" & Replace(txt_Corredor.Text, "'", "''") & "') AND (" & Sql_Filter & ")))"
            End If
            If (Trim(txt_Estante.Text) <> "") Then
                frm_Principal.st_Status.Text = "Aguarde... Filtrando Localização Estante - " & txt_Estante.Text
                Application.DoEvents()

                Sql_Filter = Sql_Filter & " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (DS_ESTANTE = '" & Replace(txt_Estante.Text, "'", "''") & "') AND (" & Sql_Filter & ")))"
            End If
            If (Trim(txt_Box.Text) <> "") Then
                frm_Principal.st_Status.Text = "Aguarde... Filtrando Localização Box - " & txt_Box.Text
                Application.DoEvents()

                Sql_Filter = Sql_Filter & " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (DS_BOX = '" & Replace(txt_Box.Text, "'", "''") & "') AND (" & Sql_Filter & ")))"
            End If
            If (Trim(txt_Lado.Text) <> "") Then
                frm_Principal.st_Status.Text = "Aguarde... Filtrando Localização Lado - " & txt_Lado.Text
                Application.DoEvents()

                Sql_Filter = Sql_Filter & " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (DS_LADO = '" & Replace(txt_Lado.Text, "'", "''") & "') AND (" & Sql_Filter & ")))"
            End If
            ' The branch restriction is appended with no separator of its own, so whatever the
            ' helper returns is joined directly onto the filter.
            Sql_Filter = Sql_Filter & ObterFiltroFilial("CD_FILIAL")

            Call Loading_Inicia(False)

            ' Clearing first keeps rows from an earlier search out of the refilled dataset.
            Ds_Localizacao_Estoque_Filial.Clear()

            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (" & Sql_Filter & ")", Ds_Localizacao_Estoque_Filial, "SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", 0)

            Bs_Localizacao_Estoque_Filial.DataSource = Ds_Localizacao_Estoque_Filial
            ' Tables(0) assumes the fill left at least one table; if not, the exception falls
            ' through to the Catch below.
            Bs_Localizacao_Estoque_Filial.DataMember = Ds_Localizacao_Estoque_Filial.Tables(0).TableName

            ' The navigator is shared, so it now drives this grid until another load rebinds it.
            nav_Bar.BindingSource = Bs_Localizacao_Estoque_Filial
            dgv_Localizacao_Estoque_Filial.DataSource = Bs_Localizacao_Estoque_Filial

            Call Loading_Fim(False)

            Dim s_Msg As String = ""

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As System.Exception
            ' The reflected method name is added so the error report shows which query failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same product resolution as the location query, but the filter covers only classification and
    ''' text boxes; company, branch and location boxes are ignored, and no branch restriction is
    ''' appended.
    ''' </summary>
    Private Sub Get_Estoque_Codigos_Identificacao()
        Try
            Dim Sql_Filter As String
            Dim X_Produto As String = ""

            If IsNumeric(txt_Produto.Text) Then
                X_Produto = txt_Produto.Text
            Else
                If dgv_Estoque.RowCount <= 0 Then
                    Exit Sub
                End If
                X_Produto = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
            End If
            If Not IsNumeric(X_Produto) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Códigos de Identificação."
            Application.DoEvents()

            Sql_Filter = "(CD_MATERIAL > 0)"
            Sql_Filter = Sql_Filter & " AND (CD_MATERIAL = " & X_Produto & ")"
            ' Group, subgroup and brand filters apply only when the box holds a number, so partial
            ' or alphabetic input is dropped rather than sent.
            If IsNumeric(txt_Grupo.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
            End If
            If IsNumeric(txt_SubGrupo.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            End If
            If IsNumeric(txt_Marca.Text) Then
                Sql_Filter = Sql_Filter & " AND (CD_MARCA = " & txt_Marca.Text & ")"
            End If
            If (Trim(txt_Nome_Produto.Text) <> "") Then
                Sql_Filter = Sql_Filter & " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            End If
            If (Trim(txt_Cor.Text) <> "") Then
                Sql_Filter = Sql_Filter & " AND (DS_COR Like '%" & Replace(txt_Cor.Text, "'", "''") & "%')"
            End If
            If (Trim(txt_Tamanho.Text) <> "") Then
                Sql_Filter = Sql_Filter & " AND (DS_TAMANHO Like '%" & Replace(txt_Tamanho.Text, "'", "''") & "%')"
            End If
            Call Loading_Inicia(False)

            ' The dataset is emptied before the fill so that only this product's codes appear.
            Ds_Codigos_Identificacao.Clear()

            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (" & Sql_Filter & ")", Ds_Codigos_Identificacao, "SEL_MATERIAIS_CODIGOS_IDENTIFICACAO", 0)

            Bs_Codigos_Identificacao.DataSource = Ds_Codigos_Identificacao
            Bs_Codigos_Identificacao.DataMember = Ds_Codigos_Identificacao.Tables(0).TableName

            ' Rebinding the shared navigator here means it follows the identification codes grid
            ' after this load.
            nav_Bar.BindingSource = Bs_Codigos_Identificacao
            dgv_Codigos_Identificacao.DataSource = Bs_Codigos_Identificacao

            Call Loading_Fim(False)

            Dim s_Msg As String = ""

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
