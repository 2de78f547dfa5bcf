' Builds a per-user working set of price-table items for bulk maintenance and shows it in a grid.
' Localizar checks the required price-table code, deletes the current user's rows from
' TMP_TABELA_PRECOS_MANUTENCAO, builds a WHERE clause from the filter fields and copies matching
' rows from SEL_TABELA_PRECOS_ITENS_CUSTO with a single INSERT ... SELECT. Carrega_Grid then reads
' those rows back through an OleDb adapter into the bound grid. Rows are tagged with
' Codigo_Usuario on insert and filtered by it on delete and read, so one user's search never
' touches another's rows. Each step writes its progress to the main form's status bar, and
' DoEvents lets that text repaint before the blocking database call.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports nMivorio.BD.Framework


Partial Public Class frm_Tabela_Precos_Manutencao
    Inherits System.Windows.Forms.Form

#Region " FUNÇÕES DE CONTROLE DO FORMULÁRIO "

    ''' <summary>
    ''' Reads this form's permission row for the current user and appends a read-only suffix to the
    ''' caption when the include, delete and alter flags are all False. If any one flag is True, the
    ''' caption is left unchanged. Any error, including reading fields with no row returned, is
    ''' passed to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Sql As String = ""
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty

                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text &= " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reads the unit-price decimal count for the current branch and company and applies it as the
    ''' display format of the VL_UNITARIO grid column.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Rec_Query As New ADODB.Recordset()
            Dim Sql As String
            With Rec_Query
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Query, Sql)
                Sql = String.Empty

                ' With no row, the count defaults to 2. With a row holding a non-numeric value
                ' such as NULL, the variable keeps whatever value it already had.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' A count of 3 gives the format "n3", so 12.5 shows as 12.500. Zero or a negative
                ' count leaves the column's existing format in place.
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Pesquisa.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()

                Rec_Query = Nothing
            End With

            ' Formata_Campos runs only after the decimal count is settled and the recordset is
            ' closed.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns toolbar icons from the main form's shared image list by fixed position. The list
    ''' must hold at least 59 images, because index 58 is used, or the out-of-range error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Remover_Produto_Todas_Tabelas.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " FUNÇÕES EXECUTADAS "

    ''' <summary>
    ''' Splits the text on ';' or ',', trims each piece, drops blank pieces and rewrites each one as
    ''' an invariant-culture Long joined by commas. For example, "10; 20,,30" gives "10,20,30".
    ''' Empty input gives an empty string. A non-numeric piece makes CLng throw, and the caller's
    ''' Try sends that error to Trata_Erros.
    ''' </summary>
    Private Function Lista_Codigos(ByVal Texto As String) As String
        Dim Codigos As New System.Collections.Generic.List(Of String)
        For Each Item As String In Texto.Split(New Char() {";"c, ","c})
            If Trim(Item) <> "" Then Codigos.Add(CLng(Trim(Item)).ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", Codigos)
    End Function

    Private Sub Localizar()
        Try
            ' The price-table code is the only required filter. Every other filter is optional.
            If txt_Tabela_Preco.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops before any database work while any control still carries an error-provider
            ' message, including the one set just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears only this user's rows, so a new search replaces the previous result instead
            ' of adding to it.
            CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
            Application.DoEvents()

            Dim Condicao As String = ""
            ' Several tables can be searched at once. For example, "1;3" becomes CD_TABELA_PRECO
            ' IN (1,3).
            Condicao = "CD_TABELA_PRECO IN (" & Lista_Codigos(txt_Tabela_Preco.Text) & ")"

            ' The range is added only when the final code is filled, and the initial code is
            ' converted at that point too. A filled final code therefore needs a numeric initial
            ' code, or CLng throws.
            If Trim(txt_CodProduto_Final.Text) <> "" Then
                Condicao &= " AND (CD_MATERIAL BETWEEN " & CLng(Trim(txt_CodProduto_Inicial.Text)).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND " & CLng(Trim(txt_CodProduto_Final.Text)).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                ' Index 0 restricts the result to the listed materials. Any other index keeps only
                ' price tables that contain none of the listed materials, tested through a
                ' subquery on TBL_TABELA_PRECOS_ITENS.
                If cmb_ExibirProduto.SelectedIndex = 0 Then
                    Condicao &= " AND (CD_MATERIAL IN ( " & Lista_Codigos(txt_Produto.Text) & " ) )"
                Else
                    Condicao &= " AND CD_TABELA_PRECO NOT IN ( SELECT TBL_TABELA_PRECOS_ITENS.CD_TABELA_PRECO FROM TBL_TABELA_PRECOS_ITENS WHERE CD_MATERIAL IN ( " & Lista_Codigos(txt_Produto.Text) & " ) ) "
                End If


            End If

            ' Code filters are appended only when the text is numeric, so non-numeric input in
            ' these boxes is ignored without warning.
            If IsNumeric(txt_SubGrupo.Text) Then
                Condicao &= " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            End If

            If IsNumeric(txt_Grupo.Text) Then
                Condicao &= " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
            End If

            If IsNumeric(txt_SubGrupo.Text) Then
                Condicao &= " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            End If

            If IsNumeric(txt_Marca.Text) Then
                Condicao &= " AND (CD_MARCA = " & txt_Marca.Text & ")"
            End If

            If IsNumeric(txt_Classificacao.Text) Then
                Condicao &= " AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")"
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                Condicao &= " AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
            End If

            If IsNumeric(txt_Tipo.Text) Then
                Condicao &= " AND (CD_TIPO = " & txt_Tipo.Text & ")"
            End If

            ' Text filters double any single quote so that a value such as D'AGUA stays inside the
            ' SQL literal. NCM, name and supplier match anywhere in the column ('%x%'), while the
            ' identification code below matches as a prefix only.
            If Trim(txt_NCM.Text) <> "" Then
                Condicao &= " AND (CD_NCM Like '%" & txt_NCM.Text.Replace("'", "''") & "%')"
            End If

            If Trim(txt_Nome_Produto.Text) <> "" Then
                Condicao &= " AND (DS_MATERIAL Like '%" & txt_Nome_Produto.Text.Replace("'", "''") & "%')"
            End If

            If Trim(txt_Fornecedor.Text) <> "" Then
                Condicao &= " AND (CD_FORNECEDOR Like '%" & txt_Fornecedor.Text.Replace("'", "''") & "%')"
            End If

            If Trim(txt_CodIdentificacao.Text) <> "" Then
                Condicao &= " AND (CD_IDENTIFICACAO Like '" & txt_CodIdentificacao.Text.Replace("'", "''") & "%')"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Tabela de Preço."
            Application.DoEvents()

            ' Both branches insert the same column list. The two profit-percentage choices fill
            ' NR_LUCRO_ESTIMADO and NR_LUCRO_MINIMO_ESTIMADO from the view's _TABELA_PRECOS
            ' columns, while every other choice copies the same-named columns.
            If cmb_Campos.Text = "% LUCRO MÍNIMO ESTIMADO" OrElse cmb_Campos.Text = "% LUCRO ESTIMADO" Then
                ' When the field index is 15, the typed value replaces VL_MARGEM and VL_UNITARIO
                ' is recomputed as cost plus that percentage. For example, 25 with VL_CUSTO 80
                ' gives "25.00" and VL_UNITARIO = 80 * (25.00 / 100) + 80 = 100. The "####0.00"
                ' format rounds to two places, and swapping ',' for '.' keeps the number valid SQL
                ' when the current culture uses a decimal comma.
                CnBanco.Execute("INSERT INTO DBO.TMP_TABELA_PRECOS_MANUTENCAO " & _
                              "(CD_TABELA_PRECO, DS_TABELA_PRECO, CD_ITEM, CD_USUARIO, CD_IDENTIFICACAO, " & _
                                "CD_INTELIGENTE, CD_CODBARRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, " & _
                                "DS_UNIDADE, VL_VENDA, VL_CUSTO_MEDIO, AL_IPI, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_LUCRO_ESTIMADO, " & _
                                "NR_LUCRO_MINIMO_ESTIMADO, VL_MARGEM, VL_BASE_TABELA, PR_COMISSAO, " & _
                                "DS_DESCONTO_ADICIONAL, DS_DESCONTO_PROMOCIONAL, VL_UNITARIO, VL_MINIMO, PR_LUCRO_ESTIMADO)" & _
                                "SELECT CD_TABELA_PRECO, DS_TABELA_PRECO, CD_ITEM, " & Codigo_Usuario & ", " & _
                                "CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, " & _
                                "CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, DS_UNIDADE, VL_VENDA, " & _
                                "VL_CUSTO_MEDIO, AL_IPI, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_LUCRO_ESTIMADO_TABELA_PRECOS, NR_LUCRO_MINIMO_ESTIMADO_TABELA_PRECOS, " & _
                                                    If(cmb_Campos.SelectedIndex = 15, Replace(CDbl(txt_VlAtualizar_Para.Text).ToString("####0.00"), ",", ".") & " AS VL_MARGEM", "VL_MARGEM") & " , " & _
                                "VL_BASE_TABELA, PR_COMISSAO, " & _
                                "DS_DESCONTO_ADICIONAL, DS_DESCONTO_PROMOCIONAL, " & _
                                                     If(cmb_Campos.SelectedIndex = 15, "((VL_CUSTO * (" & Replace(CDbl(txt_VlAtualizar_Para.Text).ToString("####0.00"), ",", ".") & " / 100)) + VL_CUSTO) AS VL_UNITARIO", "VL_UNITARIO") & ", " & _
                                "VL_MINIMO, PR_LUCRO_ESTIMADO FROM DBO.SEL_TABELA_PRECOS_ITENS_CUSTO WHERE (" & Condicao & ")")
            Else
                ' Same insert as above, except that the profit columns are copied under their own
                ' names from the view.
                CnBanco.Execute("INSERT INTO DBO.TMP_TABELA_PRECOS_MANUTENCAO " & _
                                "(CD_TABELA_PRECO, DS_TABELA_PRECO, CD_ITEM, CD_USUARIO, CD_IDENTIFICACAO, " & _
                                "CD_INTELIGENTE, CD_CODBARRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, " & _
                                "DS_UNIDADE, VL_VENDA, VL_CUSTO_MEDIO, AL_IPI, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_LUCRO_ESTIMADO, " & _
                                "NR_LUCRO_MINIMO_ESTIMADO, VL_MARGEM, VL_BASE_TABELA, PR_COMISSAO, " & _
                                "DS_DESCONTO_ADICIONAL, DS_DESCONTO_PROMOCIONAL, VL_UNITARIO, VL_MINIMO, PR_LUCRO_ESTIMADO)" & _
                                "SELECT CD_TABELA_PRECO, DS_TABELA_PRECO, CD_ITEM, " & Codigo_Usuario & ", " & _
                                "CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, " & _
                                "CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, DS_UNIDADE, VL_VENDA, " & _
                                "VL_CUSTO_MEDIO, AL_IPI, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO, " & _
                                                    If(cmb_Campos.SelectedIndex = 15, Replace(CDbl(txt_VlAtualizar_Para.Text).ToString("####0.00"), ",", ".") & " AS VL_MARGEM", "VL_MARGEM") & " , " & _
                                "VL_BASE_TABELA, PR_COMISSAO, " & _
                                "DS_DESCONTO_ADICIONAL, DS_DESCONTO_PROMOCIONAL, " & _
                                                     If(cmb_Campos.SelectedIndex = 15, "((VL_CUSTO * (" & Replace(CDbl(txt_VlAtualizar_Para.Text).ToString("####0.00"), ",", ".") & " / 100)) + VL_CUSTO) AS VL_UNITARIO", "VL_UNITARIO") & ", " & _
                                "VL_MINIMO, PR_LUCRO_ESTIMADO FROM DBO.SEL_TABELA_PRECOS_ITENS_CUSTO WHERE (" & Condicao & ")")
            End If

            ' Shows the rows just inserted, read back from the temporary table.
            Carrega_Grid()

            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FUNÇÕES DE AÇÃO DO USUÁRIO "

    ''' <summary>
    ''' Reloads the grid from this user's rows in the temporary table, ordered by material. The rows
    ''' go through a new OleDbDataAdapter into Ds_Pesquisa, and Bs_Pesquisa binds them to
    ''' dgv_Pesquisa. It is public so that other code can refresh the grid after changing the
    ''' temporary table.
    ''' </summary>
    Public Sub Carrega_Grid()
        Try
            Dim Condicao As String = " CD_USUARIO = " & Codigo_Usuario & " "
            Dim Query As String = "SELECT * FROM DBO.TMP_TABELA_PRECOS_MANUTENCAO WHERE (" & Condicao & ") ORDER BY CD_MATERIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            ' Empties the dataset first, because Fill would otherwise append the new rows to the
            ' previous result.
            Ds_Pesquisa.Clear()

            ' The adapter is built from CnBanco's connection string rather than the ADO connection
            ' object, so Fill opens and closes its own OleDb connection.
            Dt_Adapter = New OleDbDataAdapter(Query, CnBanco.ConnectionString)
            'Preenche o dataset com as informações
            Dt_Adapter.Fill(Ds_Pesquisa, "TMP_TABELA_PRECOS_MANUTENCAO")
            'Define a propriedade datasource do bindingsource com o dataset
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            'Define o Datamember do bindingsource com a tabela do dataset, pois no dataset pode ter diversas tabelas.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_TABELA_PRECOS_MANUTENCAO").TableName
            'Define a propriedade datasource do grid com o bindingsource
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' Zero rows only triggers a message. When rows exist, focus moves to the grid instead.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            ' Closes the loading indicator that was opened before the fill.
            Loading_Fim(False)

            ' Puts the binding position on the first row so the grid starts at the top of the new
            ' result.
            Bs_Pesquisa.MoveFirst()

            Condicao = String.Empty
            Query = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the grid has no rows. Otherwise it delegates the update to
    ''' Update_Tabela_Preco and returns focus to the grid.
    ''' </summary>
    Private Sub Atualiza_Tabela_Temporaria()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            Update_Tabela_Preco()
            dgv_Pesquisa.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
