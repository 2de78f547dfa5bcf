' Form for finding materials to add as purchase order items, and for resolving an ICMS rate for
' one of them. Carrega_Configuracoes_Filial reads the branch settings and formats the quantity
' column. Pesquisar builds a filter from the chosen field and match method, queries a view into
' Ds_Pesquisa, and binds the result through Bs_Pesquisa to the grid and the navigator.
' Get_Aliquota_ICMS writes its rate into a ByRef argument, using the material's own rate first and
' order-level rates as a fallback. Ds_Pesquisa and Bs_Pesquisa are shared by these steps and must
' exist before Pesquisar runs.
Partial Public Class frm_PesqMateriais_Gravar_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents DS_MATERIAL_NF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIATURA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_REPOSICAO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The code looks up a column named NR_QUANTIDADE_VENDA in dgv_Pesquisa, so this column's Name
    ''' must stay in step with that string.
    ''' </summary>
    Friend WithEvents NR_QUANTIDADE_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_RED_ICMS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_DENTRO_UF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_IPI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATIVO_EXTENSO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_CALCULO_QUANTIDADE_PESO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tab_VlVenda_Indice_Pagamento As System.Windows.Forms.TabPage
    Friend WithEvents dgv_VlVenda_Indice_Pagamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_MATERIAL_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_INDICE_VENDA_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_CALCULADO_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Set from the branch's X_NOME_VENDA_MATERIAIS flag, and forced to False when the branch has
    ''' no settings row.
    ''' </summary>
    Dim X_Nome_Venda_Produto As Boolean
    ''' <summary>
    ''' Used as the quantity column's decimal places, so a value of 3 gives the format "n3", shown
    ''' with three decimals and group separators.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    ''' <summary>
    ''' Pesquisar calls Clear on this first, so it must already be created when a search starts.
    ''' </summary>
    Dim Ds_Pesquisa As DataSet
    Dim Bs_Pesquisa As BindingSource

    ''' <summary>
    ''' Reads the settings row for Codigo_Filial and Codigo_Empresa. When no row is found, the flag
    ''' becomes False and the grid format is left as designed.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Dim Rst As New ADODB.Recordset

        Try

            st_Pesquisa.Text = "Aguarde... Carregando Configurações Filial."
            ' Lets the status label repaint before the blocking query runs.
            Application.DoEvents()

            Dim SQL As String

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the test
                ' below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT X_NOME_VENDA_MATERIAIS, NR_CASAS_DECIMAIS_QUANTIDADES FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
            SQL = String.Empty

            If Rst.RecordCount > 0 Then

                If Rst.Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
                    X_Nome_Venda_Produto = True
                Else
                    X_Nome_Venda_Produto = False
                End If

                Numero_Casas_Decimais_Quantidade = Rst.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                ' Zero or a negative value keeps the designer's format for the quantity column.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

            Else
                X_Nome_Venda_Produto = False
            End If
            Rst.Close()
            Rst = Nothing

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on both paths. After success Rst is already Nothing; after an exception it is
            ' still the recordset that was opened.
            Fechar_Recordset(Rst)
        End Try

    End Sub

    Private Sub Carrega_Imagens()

        Try

            ' Images are picked by fixed index from the main form's shared list, so these indexes
            ' must follow that list's order. An index out of range is reported by Trata_Erros, and
            ' the buttons after it get no image.
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Pesquisar()

        Try

            ' With no caller recorded, the form treats itself as the caller.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' Clearing first means old results disappear even if validation below stops the
            ' search.
            Ds_Pesquisa.Clear()

            ' When Get_Texto_Pesquisa returns False, the search ends with the grid already
            ' emptied.
            If Not Get_Texto_Pesquisa(txt_Texto, True) Then
                Exit Sub
            End If

            ' The base condition lets every later criterion be appended with AND, and it excludes
            ' codes of zero or less.
            Dim Sql As String = "(CD_MATERIAL > 0)"

            If Trim(txt_Texto.Text) <> "" Then

                Select Case cmb_Campos.SelectedIndex
                    Case 0 'Filtro por Codigo
                        ' Val reads only the leading number, so "15" and "15abc" both give
                        ' "(CD_MATERIAL > 0) AND (CD_MATERIAL =15)". Text with no leading digits
                        ' gives 0, which the base condition never matches.
                        Sql = Sql & " AND (CD_MATERIAL =" & CLng(Val(txt_Texto.Text)) & ")"
                    Case 1 'Filtro por Descricao
                        If cmb_Metodo.SelectedIndex = 0 Then
                            ' Method index 0 means "starts with" and any other index means
                            ' "contains". Single quotes are doubled so the text stays inside the
                            ' literal, so D'AGUA becomes 'D''AGUA%'.
                            Sql = Sql & " AND (DS_MATERIAL_NF Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            Sql = Sql & " AND (DS_MATERIAL_NF Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                    Case 2 'Filtro por Codigo de Barras
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Sql = Sql & " AND (CD_CODBARRA Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            Sql = Sql & " AND (CD_CODBARRA Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If
                End Select

            End If

            ' For the "contains" method, the condition built above is also passed through
            ' Monta_Filtro_Like together with the search box.
            If cmb_Metodo.SelectedIndex = 1 Then
                Sql = Monta_Filtro_Like(Sql, txt_Texto)
            End If

            ' Whatever this returns is placed inside parentheses in the WHERE clause, so it must
            ' remain a complete condition.
            Sql = Filtro_Binding_Source_Pesquisa(Sql)

            Dim strSQL As String = ""

            strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM WHERE (" & Sql & ") ORDER BY DS_MATERIAL_NF"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(strSQL, Ds_Pesquisa, "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM", 0)

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' The table name used here must match the name given to Set_Data_Pesquisa, or the
            ' binding finds no table.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM").TableName
            Ordenar_Dados_Configuracao_Usuario(Bs_Pesquisa)

            Nav_Bar.BindingSource = Bs_Pesquisa
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' With results, focus moves to the grid and the cursor is placed on the first row's
            ' quantity cell, so typing can begin at once. The cell is set only when the column is
            ' visible, because DataGridView refuses a hidden current cell.
            If dgv_Pesquisa.RowCount() = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
                Get_Valor_Ultima_Compra()

                If dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible = True Then
                    dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Item("NR_QUANTIDADE_VENDA", 0)
                End If
            End If

            Loading_Fim(False)
            Sql = String.Empty
            strSQL = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Multi_Selecao()

        Try

            ' With no rows the form stays open; otherwise it closes after the status update.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case "frm_Rel_Materiais"
            End Select

            Me.Close()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each code is normalised through CLng, so "007" becomes "7". A code that is not numeric
    ''' raises an error, which is reported, and Al_ICMS is left as the caller passed it.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_Lancamento As String, ByVal Cod_Produto As String, ByVal Cod_Cliente As String, ByRef Al_ICMS As String)

        Try

            Dim Contribuinte_ICMS As Long = 0

            Cod_Lancamento = CStr(CLng(Cod_Lancamento))
            Cod_Produto = CStr(CLng(Cod_Produto))
            Cod_Cliente = CStr(CLng(Cod_Cliente))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            ' Only an exact "ISENTO" in NR_IE marks the entity as a non-contributor (0). Any other
            ' value, including variants in case or spacing, counts as a contributor (1).
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Cliente, "", "") = "ISENTO" Then
                Contribuinte_ICMS = 0
            Else
                Contribuinte_ICMS = 1
            End If

            If Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(Cod_Cliente)) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()

                ' When the UF check passes, the material's own in-state rate is tried first.
                Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")

                ' A rate of 0 or less counts as missing, so "0" triggers the order-level fallback
                ' while "12" is kept.
                If CDbl(Al_ICMS) <= 0 Then
                    If Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(Cod_Cliente)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        If Contribuinte_ICMS = 1 Then
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                        Else
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                        End If
                    End If
                End If

            ElseIf CDbl(Al_ICMS) <= 0 Then

                ' This branch is reached only when the UF check fails and the caller's incoming
                ' Al_ICMS is 0 or less. A positive incoming value is returned unchanged.
                If Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(Cod_Cliente)) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                    Application.DoEvents()
                    Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                    Application.DoEvents()
                    ' Contributors get the supplier view's out-of-state rate, and non-contributors
                    ' get its in-state rate, both keyed by the order code.
                    If Contribuinte_ICMS = 1 Then
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                    Else
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                    End If
                End If

            End If

            ' Status is reported on the main form here, not on this form's own label.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
