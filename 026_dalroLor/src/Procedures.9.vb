' Loads the branch's decimal-place settings into shared variables, and keeps the saved search-form
' list in step with the current company and branch. It also prepares and opens search forms as
' modal dialogs. Centra_Pesquisa_Sem_Maximizar sets up the window and then sets up the grid
' columns, either through the newer configuration or through a button placed on the form's
' BindingNavigator. Next it reads the user's permission row for the form into shared state and
' registers certain forms in TBL_FORMULARIOS when they are missing. It then shows the dialog and
' disposes it once it closes. Ds_OrderBy, Codigo_Campo, X_Metodo and SelecionouRegistroPesquisa
' are set before ShowDialog, and Ds_OrderBy is cleared again after it returns.
Imports Mivorio.Empresarial.Utilitarios.FuncoesV2

Imports CrystalDecisions.CrystalReports.Engine


Partial Public Module Procedures

    ''' <summary>
    ''' Sets both decimal-place counts from the row for the current company and branch. When there
    ''' is no row, or a column is not numeric (for example NULL), the count falls back to 2.
    ''' </summary>
    Private Sub Get_Configuracoes_Casas_Decimais_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Filial."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Dim Rst_Localiza As New ADODB.Recordset
            Dim Sql_Localiza As String = ""
            With Rst_Localiza
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The branch and company codes are joined in without quotes, so they must hold
                ' numeric values for the SQL to be valid.
                Sql_Localiza = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO " _
                & "FROM DBO.TBL_EMPRESAS_FILIAIS " _
                & "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Localiza, Sql_Localiza)
                Sql_Localiza = String.Empty

                ' RecordCount gives a real count here because the cursor is client-side.
                ' Server-side ADO cursors can report -1.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    Else
                        Numero_Casas_Decimais_Quantidade = 2
                    End If
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                .Close()
            End With

            Rst_Localiza = Nothing

        Catch Ex As Exception
            ' If an error occurs before the assignments run, the shared decimal counts keep their
            ' previous values.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps one FormularioPesquisa entry per form Name. The entry records the company, the branch
    ''' and the calling form's name.
    ''' </summary>
    Private Sub RestaurarGridPesquisa(ByVal formularioPesquisa As Form, ByVal nomeFormulario As String, ByVal gridPesquisa As DataGridView)
        Dim novoFormulario As FormularioPesquisa

        ' Find returns Nothing when no saved entry matches the form's Name, and that leads to the
        ' first-time Add below.
        novoFormulario = FormulariosPesquisaSalvos.Find(Function(x As FormularioPesquisa) x.NomeFormulario = formularioPesquisa.Name)
        If novoFormulario Is Nothing Then
            ' The caller name is stored as "" when frm_Nome is Nothing.
            FormulariosPesquisaSalvos.Add(New FormularioPesquisa With {
                                          .NomeFormulario = formularioPesquisa.Name,
                                          .NomeFormularioChamou = If(frm_Nome Is Nothing, "", frm_Nome),
                                          .Filial = Codigo_Filial,
                                          .Empresa = Codigo_Empresa})
        Else
            ' When the entry was saved under another company or branch, it is replaced and the
            ' grid's DataSource is cleared. For example, an entry saved with Filial 1 and reopened
            ' with Codigo_Filial 2 is re-added with 2 and the grid is emptied. When both match,
            ' nothing changes and the grid keeps its data.
            If novoFormulario.Empresa <> Codigo_Empresa OrElse novoFormulario.Filial <> Codigo_Filial Then
                FormulariosPesquisaSalvos.Remove(novoFormulario)
                FormulariosPesquisaSalvos.Add(New FormularioPesquisa With {
                                          .NomeFormulario = formularioPesquisa.Name,
                                          .NomeFormularioChamou = If(frm_Nome Is Nothing, "", frm_Nome),
                                          .Filial = Codigo_Filial,
                                          .Empresa = Codigo_Empresa})
                gridPesquisa.DataSource = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blocks until the dialog closes, then disposes Formulario, so the caller must not use that
    ''' form instance afterwards.
    ''' </summary>
    Public Sub Centra_Pesquisa_Sem_Maximizar(ByVal Formulario As Form)

        Dim obj As Object
        Dim Tem_Configurar_Colunas As Boolean
        Dim UtilizarNovaConfiguracao As Boolean

        Try

            Formulario.Icon = frm_Principal.Icon
            ' Cleared so an ordering left over from a previously opened form does not carry over.
            ' The permission query below may set it again.
            Ds_OrderBy = ""
            Formulario.ShowInTaskbar = False
            Formulario.MinimizeBox = False
            Formulario.AutoScroll = True
            Formulario.KeyPreview = True
            Tem_Configurar_Colunas = False
            UtilizarNovaConfiguracao = Funcoes.IsUtilizarNovaConfiguracaoColunasGrid(Formulario.Name)
            If Not UtilizarNovaConfiguracao Then
                ' Called with 0 before the dialog opens and with 1 after it closes. Both calls
                ' happen only when the newer column configuration is off.
                Salvar_Localiza_Posicao_Coluna_Grid(Formulario, 0)
            End If

            ' Find searches nested controls as well. FirstOrDefault yields Nothing when the grid
            ' is absent, and DirectCast passes Nothing through.
            Dim dgv_Estoque As DataGridView = DirectCast(Formulario.Controls.Find("dgv_Estoque", True).FirstOrDefault(), DataGridView)
            If dgv_Estoque IsNot Nothing Then
                Select Case Formulario.Name
                    Case "frm_Consulta_Estoque_Lotes"
                        dgv_Estoque.MultiSelect = True
                End Select
            End If

            Select Case Formulario.Name
                ' Only a form with exactly this Name gets a new btn_Adiciona_Filtro, and it skips
                ' all column setup.
                Case "frm_PesqMateriais_Gravar_Itens-"
                    btn_Adiciona_Filtro = New System.Windows.Forms.ToolStripButton
                Case Else
                    If UtilizarNovaConfiguracao Then
                        Formulario_Pesquisa = Formulario
                    Else

                        ' Only top-level Panels and their direct children are scanned. A
                        ' BindingNavigator nested deeper is not touched.
                        For Each obj In Formulario.Controls
                            If TypeName(obj) = "Panel" Then
                                For Each Control_Pesquisa As Object In obj.Controls
                                    If TypeName(Control_Pesquisa) = "BindingNavigator" Then
                                        btn_Colunas_Grid = New System.Windows.Forms.ToolStripButton

                                        btn_Colunas_Grid.Name = "btn_Configura_Coluna_Grid"
                                        btn_Colunas_Grid.ToolTipText = "Configurar Visualização das Colunas"
                                        btn_Colunas_Grid.Image = frm_Principal.img_Menus.Images(113)
                                        ' Any existing button with this key is removed first, so
                                        ' opening the same form again does not add a second copy.
                                        ' It is re-added only when X_Permitir_Configurar_Colunas
                                        ' is set.
                                        For i As Integer = 0 To Control_Pesquisa.Items.Count - 1
                                            If Control_Pesquisa.Items(i).Name = "btn_Configura_Coluna_Grid" Then
                                                Tem_Configurar_Colunas = True
                                            End If
                                        Next
                                        If Tem_Configurar_Colunas Then
                                            Control_Pesquisa.Items.RemoveByKey("btn_Configura_Coluna_Grid")
                                        End If

                                        If X_Permitir_Configurar_Colunas Then
                                            Control_Pesquisa.Items.Add(btn_Colunas_Grid)
                                        End If

                                        ' Runs once for each BindingNavigator found, whether or
                                        ' not the button was added.
                                        Call Configura_Colunas_Pesquisa(Formulario, False)
                                    End If
                                Next
                            End If
                        Next
                    End If
            End Select

            If Formulario.Name <> "frm_Login_Configuracao" Then
                Dim Rst_Localiza As New ADODB.Recordset
                Dim Sql_Localiza As String
                With Rst_Localiza
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Single quotes in the form name are doubled for the SQL literal. The user
                    ' code is inserted unquoted.
                    Sql_Localiza = "SELECT dbo.TBL_USUARIOS_PERMISSOES.DS_CAMPO_ORDENAR, " _
                    & "dbo.TBL_USUARIOS_PERMISSOES.X_OCULTA_PESQUISA, " _
                    & "dbo.TBL_USUARIOS_PERMISSOES.X_METODO, " _
                    & "dbo.TBL_USUARIOS_PERMISSOES.CD_CAMPO " _
                    & "FROM dbo.TBL_USUARIOS_PERMISSOES " _
                    & "INNER JOIN dbo.TBL_FORMULARIOS ON dbo.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO = dbo.TBL_FORMULARIOS.CD_FORMULARIO " _
                    & "WHERE (dbo.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_FORMULARIOS.DS_NOMEFORM = '" & Replace(Formulario.Name, "'", "''") & "')"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, Rst_Localiza, Sql_Localiza)

                    Sql_Localiza = String.Empty

                    ' Only the first matching row is read when several exist.
                    If .RecordCount > 0 Then
                        If CBool(.Fields("X_OCULTA_PESQUISA").Value) Then
                        End If
                        Codigo_Campo = .Fields("CD_CAMPO").Value
                        X_Metodo = CBool(.Fields("X_METODO").Value)
                        ' Any error while reading DS_CAMPO_ORDENAR is swallowed, and Ds_OrderBy
                        ' then stays "".
                        Try
                            If Not IsDBNull(.Fields("DS_CAMPO_ORDENAR").Value) Then
                                If Trim(.Fields("DS_CAMPO_ORDENAR").Value) <> "" Then
                                    Ds_OrderBy = .Fields("DS_CAMPO_ORDENAR").Value
                                End If
                            End If
                        Catch
                        End Try
                    End If
                    .Close()
                End With
                Rst_Localiza = Nothing

                ' Only these two forms are auto-registered, both under module 1.
                Select Case Formulario.Name
                    Case "frm_Chamada_Tecnica_Cadastro",
                     "frm_Chamada_Tecnica_Cadastro_Resposta"
                        Dim Modulo As String = ""
                        Dim Codigo_Formulario As Long = 0

                        Select Case Formulario.Name
                            Case "frm_Chamada_Tecnica_Cadastro",
                                     "frm_Chamada_Tecnica_Cadastro_Resposta"

                                Modulo = "1"

                        End Select

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Programa esta Cadastrado."
                        System.Windows.Forms.Application.DoEvents()

                        ' Inserts the form only when no TBL_FORMULARIOS row already has this
                        ' DS_NOMEFORM, so repeated openings do not create duplicates.
                        If Funcoes.Busca_Count("TBL_FORMULARIOS", "DS_NOMEFORM = '" & Replace(Formulario.Name, "'", "''") & "'") <= 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Novo Programa."
                            System.Windows.Forms.Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("INSERT DBO.TBL_FORMULARIOS (" _
                            & "    CD_USUARIO, " _
                            & "            CD_USUARIOAT, " _
                            & "          CD_MODULO, " _
                            & "          DS_FORMULARIO, " _
                            & "            DS_NOMEFORM, " _
                            & "         DT_CADASTRO, " _
                            & "DT_ATUALIZACAO) VALUES " _
                            & "                    (" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Modulo & ", '" & Replace(Formulario.Text, "'", "''") & "', '" & Replace(Formulario.Name, "'", "''") & "', GETDATE(),   GETDATE())")

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Permissão Usuário Master."
                            System.Windows.Forms.Application.DoEvents()

                            ' Busca_Identity supplies the key of the row just inserted, which the
                            ' following UPDATE uses.
                            Codigo_Formulario = Funcoes.Busca_Identity("TBL_FORMULARIOS")

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Permissões do Programa ao Usuário Master."
                            System.Windows.Forms.Application.DoEvents()

                            ' Grants every right to user code 0 for the new form. UPDATE changes
                            ' only permission rows that already exist and creates none.
                            ConexaoBd.CnBanco.Execute("UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_EXCLUIR = 1, X_ALTERAR = 1, X_INCLUIR = 1 WHERE CD_CODUSUARIO = 0 AND CD_FORMULARIO = " & Codigo_Formulario)

                        End If
                End Select
            End If

            If Formulario.Name <> "frm_Empresa_Selecao" Then
                ' The suffix is added only once, even if the same form instance is shown again.
                ' For example, "Clientes" with branch 3 becomes "Clientes [Filial: 3]".
                If Formulario.Text.IndexOf(" [Filial: " & Codigo_Filial & "]") < 0 Then
                    Formulario.Text = Formulario.Text & " [Filial: " & Codigo_Filial & "]"
                End If
            End If

            ' Reset before the dialog opens, so after it closes the flag reflects only this
            ' session.
            SelecionouRegistroPesquisa = False
            AlterarTelasConformeRamoAtividade(Formulario)
            ' Execution waits here until the user closes the form.
            Formulario.ShowDialog()

            Ds_OrderBy = ""

            If Not UtilizarNovaConfiguracao Then
                Salvar_Localiza_Posicao_Coluna_Grid(Formulario, 1)
            End If

            ' Errors raised while disposing are ignored, so the method still ends normally.
            Try
                Formulario.Dispose()
            Catch ex As Exception

            End Try

        Catch Ex As Exception
            ' An exception raised before ShowDialog skips the rest of the method, including
            ' showing the form, and is only reported through Trata_Erros.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

End Module
