' Materials are searched and their prices edited through a per-user temporary table. Localizar
' deletes the user's rows, builds a WHERE clause from the filter controls and copies matching rows
' from SEL_MATERIAIS_MANUTENCAO into TMP_MATERIAIS_MANUTENCAO. Carrega_Grid then loads those rows
' into Ds_Pesquisa and binds them to the grid. Atualiza_Tabela_Temporaria writes the grid's edited
' prices and update flags back before calling Update_Material. Each step sets the main form's
' status text and pumps Application.DoEvents so messages appear during long database calls, and
' any exception is passed to Trata_Erros with the method name.
Imports ADODB
Imports System.Data.OleDb
Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens this form's permission row for the current user through Abrir_RecordSet. When the
    ''' include, delete and alter flags are all False, only the caption changes; no control is
    ''' disabled here.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        With Me
            Try
                frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
                Application.DoEvents()
                With TbPermissoes
                    ' Connection and client cursor are set on the shared recordset before
                    ' Abrir_RecordSet opens it with the query built below.
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim Str_Select As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Str_Select)
                Str_Select = String.Empty
                '================================================================================================================================================
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                    TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    ' Appended with &=, so each call adds the suffix again.
                    Me.Text &= " - SOMENTE LEITURA"
                End If
            Catch Exception As Exception
                ' The message includes the method name so Trata_Erros can report where the failure
                ' happened.
                Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                 Me.Name, Nothing)
            End Try
        End With
    End Function

    ''' <summary>
    ''' Icons are picked by position in frm_Principal.img_Menus, so reordering that list changes
    ''' which icon each button gets. An index past the end raises, and the buttons after it keep no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        With Me
            Try
                bar_Menu.ImageList = frm_Principal.img_Menus
                btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
                btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
                btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
                btn_Sair.Image = frm_Principal.img_Menus.Images(9)
                btn_Executar.Image = frm_Principal.img_Menus.Images(20)
                btn_Todos.Image = frm_Principal.img_Menus.Images(58)
                btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
                btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
                btn_Importar_Arquivo.Image = frm_Principal.img_Menus.Images(78)
            Catch Exception As Exception
                Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                 Me.Name, Nothing)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the current user's temporary rows from the filters and then refreshes the grid
    ''' through Carrega_Grid.
    ''' </summary>
    Private Sub Localizar()
        With Me
            Try
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Only the current user's rows are removed, so other users' searches stay intact.
                ' Without this step, earlier results would remain alongside the new insert and
                ' show in the grid.
                CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)
                frm_Principal.st_Status.Text = "Aguarde... Gerando Filros."
                Application.DoEvents()
                Dim str_WHERE As String = ""
                ' Base filter: positive material code, not a service, and the current branch and
                ' company.
                str_WHERE = "" &
                            "(CD_MATERIAL > 0) " &
                            "AND (X_SERVICO = 0) " &
                            "AND (CD_FILIAL = " & Codigo_Filial & ") " &
                            "AND (CD_EMPRESA  = " & Codigo_Empresa & ")"

                ' Index 0 means no origin filter. Any other index maps to code index − 1; for
                ' example, index 3 filters CD_ORIGEM = 2.
                If cmb_Origem.SelectedIndex > 0 Then
                    str_WHERE &= " AND (CD_ORIGEM = " & cmb_Origem.SelectedIndex - 1 & ")"
                End If

                ' The range is added only when a final code is typed. A blank initial code gives
                ' Val = 0, so final "50" alone yields BETWEEN 0 AND 50.
                If Trim(txt_CodProduto_Final.Text) <> "" Then
                    str_WHERE &= " AND (CD_MATERIAL BETWEEN " & Val(txt_CodProduto_Inicial.Text) & " AND " & Val(txt_CodProduto_Final.Text) & ")"
                End If


                If Trim(txt_Produto.Text) <> "" Then
                    ' The list is split on ";" and each piece goes through Val. For example,
                    ' "12;7" becomes (CD_MATERIAL = 12 OR CD_MATERIAL = 7). The outer parentheses
                    ' keep the ORs from mixing with the surrounding ANDs. An empty piece becomes
                    ' 0, which the base filter never matches.
                    str_WHERE &= " AND (CD_MATERIAL = " & Join(Array.ConvertAll(Of String, String)(Split(txt_Produto.Text, ";"), Function(Codigo) CStr(Val(Codigo))), " OR CD_MATERIAL = ") & ")"
                End If

                ' Group, brand and similar codes are added only when IsNumeric accepts the text.
                If IsNumeric(txt_SubGrupo.Text) Then
                    str_WHERE &= " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
                End If
                If IsNumeric(txt_Grupo.Text) Then
                    str_WHERE &= " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
                End If
                If IsNumeric(txt_Marca.Text) Then
                    str_WHERE &= " AND (CD_MARCA = " & txt_Marca.Text & ")"
                End If
                If IsNumeric(txt_Classificacao.Text) Then
                    str_WHERE &= " AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")"
                End If
                If IsNumeric(txt_CME_DUF.Text) Then
                    str_WHERE &= " AND (CD_CME_DUF = " & txt_CME_DUF.Text & ")"
                End If

                If Trim(txt_NCM.Text) <> "" Then
                    ' Quotes are doubled so the text fits inside the SQL literal. The % on both
                    ' sides makes this a substring match.
                    str_WHERE &= " AND (CD_NCM Like '%" & Replace(txt_NCM.Text, "'", "''") & "%')"
                End If

                If Trim(txt_Nome_Produto.Text) <> "" Then
                    str_WHERE &= " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
                End If

                If Trim(txt_Fornecedor.Text) <> "" Then
                    str_WHERE &= " AND (CD_FORNECEDOR Like '%" & Replace(txt_Fornecedor.Text, "'", "''") & "%')"
                End If

                If Not Trim(txt_TipoItem.Text) = "" Then
                    ' Same split-and-OR handling as the product code list.
                    str_WHERE &= " AND (CD_TIPO_ITEM = " & Join(Array.ConvertAll(Of String, String)(Split(txt_TipoItem.Text, ";"), Function(Codigo) CStr(Val(Codigo))), " OR CD_TIPO_ITEM = ") & ")"
                End If

                ' Index 0 selects active materials. Any other index, including -1 with nothing
                ' selected, selects inactive ones.
                If cmb_Ativo.SelectedIndex = 0 Then ' Ativo
                    str_WHERE &= " AND (X_ATIVO = 1)"
                Else ' Não Ativo    
                    str_WHERE &= " AND (X_ATIVO = 0)"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
                Application.DoEvents()
                ' Columns pair by position, so DS_ABREVIATURA fills DS_UNIDADE. The user code is
                ' inserted as a literal, which tags each row for this user.
                CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_MANUTENCAO " & "" &
                                "(CD_MATERIAL, " & "" &
                                "    CD_USUARIO, " & "" &
                                "        CD_NCM, " & "" &
                                "CD_CODBARRA, " & "" &
                                "CD_IDENTIFICACAO, " & "" &
                                "DS_MATERIAL, " & "" &
                                "DS_MARCA, " & "" &
                                "DS_UNIDADE, " & "" &
                                "    NR_MARGEM_SITUACAO_TRIBUTARIA, " & "" &
                                "VL_VENDA, " & "" &
                                "VL_VENDA_DOIS, " & "" &
                                "VL_CUSTO_GERENCIAL, " & "" &
                                "VL_CUSTO_FINAL, " & "" &
                                "VL_CUSTO_MEDIO, " & "" &
                                "CD_GRADE_TRIBUTARIA, " & "" &
                                "CD_ORIGEM)" & "" &
                                "SELECT " & "" &
                                "                                   CD_MATERIAL, " & "" &
                                Codigo_Usuario & ", " & "" &
                                "CD_NCM, " & "" &
                                "CD_CODBARRA, " & "" &
                                "CD_IDENTIFICACAO, " & "" &
                                "DS_MATERIAL, " & "" &
                                "DS_MARCA, " & "" &
                                "DS_ABREVIATURA, " & "" &
                                "NR_MARGEM_SITUACAO_TRIBUTARIA, " & "" &
                                "VL_VENDA, " & "" &
                                "VL_VENDA_DOIS, " & "" &
                                "VL_CUSTO_GERENCIAL, " & "" &
                                "VL_CUSTO_FINAL, " & "" &
                                "VL_CUSTO_MEDIO, " & "" &
                                "CD_GRADE_TRIBUTARIA, " & "" &
                                "CD_ORIGEM" & "" &
                                " FROM " & "" &
                                "DBO.SEL_MATERIAIS_MANUTENCAO" & "" &
                                " WHERE (" & str_WHERE & ")")
                ' Null barcodes become empty strings before the grid reads them.
                CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_MANUTENCAO SET CD_CODBARRA = '' WHERE CD_CODBARRA IS NULL")

                ' The grid reload reads the rows just written, so it must follow the insert.
                Call Carrega_Grid()

                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If

                frm_Principal.st_Status.Text = "Pronto."
            Catch Exception As Exception
                Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                 Me.Name, Nothing)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Reads the user's temporary rows through SRE_TMP_MATERIAIS_MANUTENCAO, ordered by material
    ''' code, and binds them to dgv_Pesquisa through Bs_Pesquisa.
    ''' </summary>
    Sub Carrega_Grid()

        Try

            Dim str_WHERE As String = ""
            Dim str_SELECT As String = ""
            str_WHERE = "" &
                        "(CD_MATERIAL > 0) " &
                        "AND (CD_USUARIO = " & Codigo_Usuario & ")"

            str_SELECT = "SELECT * FROM DBO.SRE_TMP_MATERIAIS_MANUTENCAO WHERE (" & str_WHERE & ") ORDER BY CD_MATERIAL"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)
            ' Clearing first stops Fill from appending this search to the previous one.
            Ds_Pesquisa.Clear()
            ' The adapter is kept in Dt_Adapter, where Atualiza_Tabela_Temporaria later builds a
            ' command builder on it. It opens its own OleDb connection from CnBanco's connection
            ' string.
            Dt_Adapter = New OleDbDataAdapter(str_SELECT, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "SRE_TMP_MATERIAIS_MANUTENCAO")
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_MATERIAIS_MANUTENCAO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa
            Call Loading_Fim(False)
            ' An empty result shows a message. Otherwise focus moves to the grid so the user can
            ' start editing.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information,
                       My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            Bs_Pesquisa.MoveFirst()
            str_WHERE = String.Empty
            str_SELECT = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Walks every grid row. Rows marked X_ATUALIZAR get their three prices written to the
    ''' temporary table with the flag set to 1; all other rows get the flag cleared. When
    ''' X_Lista_Preco is False, Update_Material runs afterwards.
    ''' </summary>
    Private Sub Atualiza_Tabela_Temporaria(Optional X_Lista_Preco As Boolean = False)
        With Me
            Try
                ' With no rows there is nothing to write, and Update_Material is skipped too.
                If Not dgv_Pesquisa.RowCount > 0 Then Exit Sub
                If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                    ' Commits the cell still being edited, so the values read in the loop include
                    ' it.
                    dgv_Pesquisa.EndEdit()
                    Dim changes As Object
                    Dim commandbuilder As New OleDbCommandBuilder(Dt_Adapter)
                    changes = Ds_Pesquisa.Tables(0).GetChanges
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela Temporária."
                Application.DoEvents()
                For X_Row = 0 To dgv_Pesquisa.RowCount - 1
                    ' Selecting and then unselecting each row, with DoEvents, shows progress while
                    ' the loop runs.
                    dgv_Pesquisa.Rows(X_Row).Selected = True
                    Application.DoEvents()
                    If dgv_Pesquisa.Rows(X_Row).Cells("X_ATUALIZAR").Value = True Then
                        ' Each price goes through CDbl, and any comma becomes a dot for SQL; for
                        ' example, 12,5 becomes 12.5. An empty cell makes CDbl throw, which ends
                        ' the loop with earlier rows already written.
                        CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_MANUTENCAO " &
                                         "SET " &
                                         "VL_VENDA = " & Replace(CDbl(dgv_Pesquisa.Rows(X_Row).Cells("VL_VENDA").Value), ",", ".") & ", " &
                                         "VL_VENDA_DOIS = " & Replace(CDbl(dgv_Pesquisa.Rows(X_Row).Cells("VL_VENDA_DOIS").Value), ",", ".") & ", " &
                                         "VL_CUSTO_GERENCIAL = " & Replace(CDbl(dgv_Pesquisa.Rows(X_Row).Cells("VL_CUSTO_GERENCIAL").Value), ",", ".") & ", " &
                                         "X_ATUALIZAR = 1 " &
                                         "WHERE " &
                                         "CD_MATERIAL = " & dgv_Pesquisa.Rows(X_Row).Cells("CD_MATERIAL").Value &
                                         " AND CD_USUARIO  = " & Codigo_Usuario)
                    Else
                        ' Unchecked rows are reset to 0, so a flag set on an earlier pass does not
                        ' persist.
                        CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_MANUTENCAO " &
                                         "SET " &
                                         "X_ATUALIZAR = 0 " &
                                         "WHERE " &
                                         "CD_MATERIAL = " & dgv_Pesquisa.Rows(X_Row).Cells("CD_MATERIAL").Value &
                                         " AND CD_USUARIO  = " & Codigo_Usuario)
                    End If
                    dgv_Pesquisa.Rows(X_Row).Selected = False
                    Application.DoEvents()
                Next
                ' Price-list callers pass True and skip Update_Material.
                If X_Lista_Preco = False Then
                    Call Update_Material()
                End If
                dgv_Pesquisa.Focus()
            Catch Exception As Exception
                Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                 Name, Nothing)
            End Try
        End With
    End Sub
End Class
