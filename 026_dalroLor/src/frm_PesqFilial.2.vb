' Code for a branch (filial) search form. Pesquisar builds a WHERE clause from the user's branch
' access, the calling form held in frm_Chamou, and the search text and combo choices. It then
' queries the SEL_EMPRESAS_FILIAIS_PESQUISA view and binds the result to the grid and navigator
' through one BindingSource. Lista_Codigos turns a typed company list into the IN list used for
' the volumetry caller.
Imports AutoMapper
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_PesqFilial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes every button icon by fixed position from the main form's shared image list, so
    ''' reordering that list changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each part must parse as Long, so text such as " 3; 05,,7" becomes "3,5,7". Blank parts are
    ''' skipped, and any non-numeric part throws.
    ''' </summary>
    Private Function Lista_Codigos(ByVal aTexto As String) As String

        Dim aCodigos As New System.Collections.Generic.List(Of String)

        For Each aParte As String In aTexto.Split(New Char() {";"c, ","c})
            If aParte.Trim() <> "" Then
                aCodigos.Add(Long.Parse(aParte.Trim()).ToString())
            End If
        Next

        Return String.Join(",", aCodigos)

    End Function

    Private Sub Pesquisar()

        Try

            ' When no caller form is recorded, this form's own name is used, so the caller checks
            ' below still have a value to compare.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim aWhere As String = ""
            Dim aSql As String
            Dim dt As New DataSet
            Dim bs As New BindingSource

            If Not Get_Texto_Pesquisa(txt_Texto, False) Then Exit Sub

            If Codigo_Usuario <> 0 Then
                ' The user's access filter replaces the whole default block below; that block runs
                ' only when the access check returns nothing.
                aWhere = Verifica_Acesso_Filial()
            End If

            If aWhere = "" Then

                aWhere = "(CD_FILIAL > 0)"

                ' Callers whose names start with "frm_Rel_" and the user-access form get no
                ' company restriction. The material report uses campoEmpresa when it is set, and
                ' the current company otherwise.
                If Mid(frm_Chamou, 1, 8) <> "frm_Rel_" Then

                    If frm_Chamou = "frmRelatorioMater" Then
                        aWhere = aWhere & String.Format(" AND CD_EMPRESA = {0}", If(String.IsNullOrEmpty(campoEmpresa), Codigo_Empresa, campoEmpresa))

                    ElseIf frm_Chamou = "frm_Usuarios_Acessos" Then

                    Else
                        aWhere = aWhere & String.Format(" AND CD_EMPRESA = {0}", Codigo_Empresa)
                    End If

                End If

                If frm_Chamou = "frm_Volumetria" Then
                    If frmVolumetria.txt_Empresa.Text <> "" Then
                        ' This replaces the filter built above, so the single-company condition is
                        ' dropped in favour of the companies typed on the volumetry form.
                        aWhere = String.Format(" (CD_FILIAL > 0) AND CD_EMPRESA in ({0})", Lista_Codigos(frmVolumetria.txt_Empresa.Text))
                    End If

                End If

            End If

            Select Case frm_Chamou

                Case "frm_Empresa_Selecao"
                    ' Only non-administrator users with a user code are limited to active rows.
                    If Codigo_Usuario = 0 OrElse X_Usuario_Administrador Then
                        aWhere = aWhere & "" 'Deixa como está
                    Else
                        aWhere = aWhere & " AND X_ATIVA = 1 "
                    End If

            End Select

            If Trim(txt_Texto.Text) <> "" Then

                Select Case cmb_Campos.SelectedIndex

                    Case 0

                        ' Val yields 0 for non-numeric text, which searches for code 0.
                        aWhere = aWhere & " AND (CD_FILIAL =" & CLng(Val(txt_Texto.Text)) & ")"

                    Case 1

                        ' Method index 0 is a prefix match; any other index matches anywhere in
                        ' the name. Doubling single quotes keeps the text inside the SQL literal.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            aWhere = aWhere & " AND (DS_FILIAL Like '" & txt_Texto.Text.Replace("'", "''") & "%')"
                        Else
                            aWhere = aWhere & " AND (DS_FILIAL Like '%" & txt_Texto.Text.Replace("'", "''") & "%')"
                        End If

                End Select

            End If

            aWhere = Filtro_Binding_Source_Pesquisa(aWhere)

            aSql = "SELECT * FROM DBO." & "SEL_EMPRESAS_FILIAIS_PESQUISA" & " WHERE (" & aWhere & ") ORDER BY CD_FILIAL"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()
            Loading_Inicia(False)

            Set_Data_Pesquisa(aSql, dt, "SEL_EMPRESAS_FILIAIS_PESQUISA", 0)

            bs.DataSource = dt
            bs.DataMember = dt.Tables("SEL_EMPRESAS_FILIAIS_PESQUISA").TableName

            ' Navigator and grid share this BindingSource, so they move over the same rows in the
            ' user's saved order.
            Ordenar_Dados_Configuracao_Usuario(bs)
            Nav_Bar.BindingSource = bs

            dgv_Pesquisa.DataSource = bs

            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim(False)

            aWhere = String.Empty
            Dim aOrder As String = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
