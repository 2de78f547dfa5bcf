' Searches rows of the DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA view and shows them in the form's grid
' and navigator. Pesquisar builds a WHERE filter step by step from several sources: the user's
' permissions, the calling form, the main window's period, and the field and method chosen in the
' combos. It then runs the query, binds the result and, when rows come back, loads the detail list
' for the open tab. Texto_Sql escapes typed text for the quoted literals in that filter.
' Carrega_Imagens takes button icons from the main form's shared image list.
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios

Partial Public Class frm_PesqNotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are taken from frm_Principal.img_Menus by fixed index. An index missing from that list
    ''' throws, the Catch sends it to Trata_Erros, and any buttons not yet assigned keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote so typed text stays inside the quoted SQL literal. For example,
    ''' D'Avila becomes D''Avila.
    ''' </summary>
    Private Shared Function Texto_Sql(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    Private Sub Pesquisar()

        Try

            Dim X_Filtro, X_SQL As String
            Dim X_DataSet As New DataSet
            Dim X_Bind As New BindingSource

            ' With no caller recorded, the form counts as its own caller, so the Select Case on
            ' frm_Chamou below adds no caller-specific clause.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' If Get_Texto_Pesquisa returns False, the search stops before any query is built or
            ' run.
            If Not Get_Texto_Pesquisa(txt_Texto, True) Then Exit Sub

            ' A base condition lets every later clause be appended uniformly as " AND (...)".
            X_Filtro = "(CD_ENTRADA > 0)"

            ' When Codigo_Usuario evaluates to False, no company, branch or user restriction is
            ' added.
            If Codigo_Usuario Then

                Dim usuario As Usuario = Me._usuarioRepositorio.ObterUsuario(Integer.Parse(CStr(Codigo_Usuario)))

                ' Example: a non-administrator with Codigo_Filial 2 and Codigo_Empresa 1 appends "
                ' AND (CD_FILIAL = 2) AND (CD_EMPRESA = 1)". An administrator gets only the
                ' company clause, so all branches are visible.
                X_Filtro += String.Format(" {0} AND (CD_EMPRESA = {1})", If(usuario.Administrador, "", String.Format("AND (CD_FILIAL = {0})", Codigo_Filial)), Codigo_Empresa)

                ' Users without this permission see only rows whose CD_USUARIO is their own code.
                If Not usuario.VisualizarLancamentosFinanceirosOutrosUsuarios Then

                    X_Filtro += String.Format(" AND (CD_USUARIO = {0})", Codigo_Usuario)

                End If

            End If


            Select Case frm_Chamou
                Case "frm_Importar_Lancamentos"
                    ' Restricts rows to the supplier typed in frm_Importar_Lancamentos and drops
                    ' status 4. Val turns non-numeric text into 0.
                    X_Filtro = X_Filtro & " AND (CD_FORNECEDOR = " & Val(frm_Importar_Lancamentos.txt_Cliente.Text) & ")" & " AND (CD_STATUS <> 4)"
                Case "frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento"
                    X_Filtro = X_Filtro & " AND (CD_STATUS = 2)"
            End Select

            ' The period is read from fixed positions in st_Periodo: the first 10 characters are
            ' the start date and the end date begins at character 14. If either part is not a
            ' valid date, no period clause is added.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And _
               IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then

                ' Both dates are sent as yyyy-MM-dd text converted in SQL, so the literal does not
                ' depend on the client's regional date format.
                X_Filtro = X_Filtro & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND " & _
                                      "CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"

            End If

            If Trim(txt_Texto.Text) <> "" Then

                ' Each index is tied to one column, so the Case numbers must follow the item order
                ' of cmb_Campos.
                Select Case cmb_Campos.SelectedIndex

                    Case 0 'Codigo.

                        ' Val reads only the leading number: "12abc" gives 12, and text with no
                        ' digits gives 0. A 0 matches nothing because of the CD_ENTRADA > 0 base
                        ' clause.
                        X_Filtro = X_Filtro & " AND (CD_ENTRADA = " & Val(txt_Texto.Text) & ")"

                    Case 1 'Documento.

                        X_Filtro = X_Filtro & " AND (NR_DOCUMENTO = '" & Texto_Sql(txt_Texto.Text) & "')"

                    Case 2 'Emissao

                        ' An invalid date typed here ends the whole search, not just this clause.
                        If Not Format_Data(txt_Texto, txt_Texto.Text) Then Exit Sub

                        X_Filtro = X_Filtro & " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"

                    Case 3 'Entrada

                        If Not Format_Data(txt_Texto, txt_Texto.Text) Then Exit Sub

                        X_Filtro = X_Filtro & " AND DT_ENTRADA = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"

                    Case 4 'Fornecedor / Codigo

                        X_Filtro = X_Filtro & " AND (CD_FORNECEDOR = " & Val(txt_Texto.Text) & ")"

                    Case 5 'Fornecedor / Razao Social

                        ' Method index 0 matches from the start ('text%'); any other index matches
                        ' anywhere ('%text%').
                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_FORNECEDOR Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_FORNECEDOR Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 6 'Carteira

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_CARTEIRA Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_CARTEIRA Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 7 'Forma de Pagamento

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_FORMA_PAGAMENTO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_FORMA_PAGAMENTO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 8 'Empresa

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_EMPRESA Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_EMPRESA Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 9 'Filial

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_FILIAL Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_FILIAL Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 10 'Serie

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_SERIE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_SERIE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 11 'Cidade

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_CIDADE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_CIDADE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                    Case 12 'Fornecedor / C.N.P.J.

                        ' The typed text is compared as entered against the stored number after it
                        ' passes through the database function DBO.LIMPAR_CNPJ_ALFANUMERICO.
                        X_Filtro = X_Filtro & " AND (DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ_FORNECEDOR) = '" & Texto_Sql(txt_Texto.Text) & "')"

                    Case 13 'Ordem de Compra

                        X_Filtro = X_Filtro & " AND (CD_ORDEM_COMPRA = " & Val(txt_Texto.Text) & ")"

                    Case 14 'Observacao

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If


                    Case 15 'Fantasia

                        If cmb_Metodo.SelectedIndex = 0 Then
                            X_Filtro = X_Filtro & " AND (DS_FANTASIA_FORNECEDOR Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            X_Filtro = X_Filtro & " AND (DS_FANTASIA_FORNECEDOR Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If

                End Select

            End If

            ' With method 1, Monta_Filtro_Like rewrites the finished filter using txt_Texto. This
            ' also happens when the text box is empty.
            If cmb_Metodo.SelectedIndex = 1 Then

                X_Filtro = Monta_Filtro_Like(X_Filtro, txt_Texto)

            End If

            ' Filtro_Binding_Source_Pesquisa gets the final say on the filter before it is wrapped
            ' in WHERE (...).
            X_Filtro = Filtro_Binding_Source_Pesquisa(X_Filtro)

            If Trim(txt_Texto.Text) <> "" Then

                ' With search text every view column is returned; without it only the listed
                ' columns are.
                X_SQL = "SELECT * FROM" & _
                        " DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA" & _
                        " WHERE (" & X_Filtro & ")" & _
                        " ORDER BY CD_ENTRADA DESC"

            Else

                X_SQL = "SELECT CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_STATUS, DS_STATUS, CD_ORDEM_COMPRA, CD_STATUS_INTEGRACAO_MIVORIO, CD_CHAVE_MIVORIO_TRIBUTARIO, " & _
                        "X_IMPORTAR, CD_FORNECEDOR, DS_FORNECEDOR, NR_CPFCNPJ_FORNECEDOR, DS_FILIAL, DS_ESPECIE, " & _
                        "DS_OBS, NR_DOCUMENTO, DS_CIDADE, DT_EMISSAO, DT_ENTRADA, DS_SERIE, CD_SINTEGRA, VL_TOTAL, " & _
                        "CD_NF_DEVOLVIDA, DS_FANTASIA_FORNECEDOR, CD_FORNECEDOR" & _
                        " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA" & _
                        " WHERE (" & X_Filtro & ")" & _
                        " ORDER BY CD_ENTRADA DESC"

            End If

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Loading_Inicia(False)

            ' X_Pesquisou stays False while rows are fetched, bound and detailed. It becomes True
            ' only after all of that, and stays False if an exception is thrown.
            X_Pesquisou = False
            Set_Data_Pesquisa(X_SQL, X_DataSet, "SEL_COMPRAS_NOTAFISCAL_ENTRADA", 0)

            X_Bind.DataSource = X_DataSet
            ' The table name must match the one passed to Set_Data_Pesquisa, or the lookup fails
            ' and the Catch runs.
            X_Bind.DataMember = X_DataSet.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA").TableName

            Ordenar_Dados_Configuracao_Usuario(X_Bind)

            ' Navigator and grid share one BindingSource, so moving in either one moves the
            ' current row of both.
            Nav_Bar.BindingSource = X_Bind
            dgv_Pesquisa.DataSource = X_Bind

            If dgv_Pesquisa.RowCount = 0 Then

                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbOKOnly + vbInformation, My.Application.Info.Title)

            Else

                dgv_Pesquisa.Focus()

                ' The detail load is chosen by the tab caption text, so renaming a tab changes
                ' which list is loaded.
                Select Case tab_Principal.SelectedTab.Text

                    Case "Produtos"

                        ' X_Devolucao selects the return-item search instead of the normal item
                        ' search.
                        If X_Devolucao Then
                            Pesquisar_Itens_Devolucao(True)
                        Else
                            Pesquisar_Itens()
                        End If

                    Case "Parcelas"

                        Pesquisar_Parcelas()

                End Select

            End If

            X_Pesquisou = True

            ' Reached only when no exception occurred; an error jumps to the Catch without calling
            ' Loading_Fim.
            Loading_Fim(False)

            'Libera Memoria

            X_Filtro = String.Empty
            X_SQL = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch Ex As Exception

            ' The error text carries the method name so Trata_Erros can report where the failure
            ' happened.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
