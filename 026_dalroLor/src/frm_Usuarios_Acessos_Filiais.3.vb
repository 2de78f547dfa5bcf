' Shows, for the user selected on the users form, the per-branch screen permissions of the module
' named by the chosen tab, limited to the typed company and branch. One search procedure builds a
' join of branch permissions with forms and modules. If the user has no access to the branch, it
' first offers to create the branch permissions through the user service. It then fills the tab's
' own DataSet, adapter and BindingSource and wires them to that tab's navigator and grid. The
' Financeiro tab also loads user-level title search flags and limits, and the two OLD tabs run
' their own query and seed missing rows before searching again.
Imports System.Data.OleDb

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits Form

    ''' <summary>
    ''' Reads its inputs from other controls rather than parameters: the user code label on
    ''' frm_Usuarios, the selected tab caption, and the company and branch text boxes, so a tab must
    ''' be selected and those boxes filled before it runs.
    ''' </summary>
    Private Sub Pesquisar()

        Try

            ' When no caller was recorded, this form's name is used, so later code that reads
            ' frm_Chamou always finds a non-empty value.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Sql As String = ""
            Dim Filtro As String

            ' The user code and tab caption are inserted as text, while company and branch pass
            ' through CInt, so empty or non-numeric boxes throw before any database access and end
            ' in the Catch. Example: user 7, tab "Estoque", company 1, branch 2 gives
            ' "...CD_CODUSUARIO = 7 AND ...DS_MODULO = 'Estoque' AND (...CD_EMPRESA = 1) AND
            ' (...CD_FILIAL = 2)", so each tab caption must equal its DS_MODULO text exactly.
            Filtro = "DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND DBO.TBL_FORMULARIOS_MODULOS.DS_MODULO = '" & tab_Acessos.SelectedTab.Text & "' AND (DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_EMPRESA = " & CInt(txt_Empresa_Permissao.Text) & ") AND (DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FILIAL = " & CInt(txt_Filial_Permissao.Text) & ")"

            ' The status text is set before the loading indicator starts and returns to "Pronto."
            ' only after the Select completes.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia(False)

            ' The INNER JOIN keeps only permission rows whose form exists. Modules are LEFT
            ' joined, but the DS_MODULO equality in the filter still drops rows without a module.
            ' The selected column names are what every tab grid binds to.
            Sql = "SELECT DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FORMULARIO, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.NR_DIAS_ALTERAR_DADOS, " &
                  "DBO.TBL_FORMULARIOS.DS_FORMULARIO, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.DS_CAMPO_ORDENAR, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_HABILITA_CAMPOS, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CODUSUARIO, " &
                  "DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_ACESSO, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_VISUALIZAR, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_EXCLUIR, " &
                  "DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_ALTERAR, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_INCLUIR, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_OCULTA_PESQUISA, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.X_METODO, DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CAMPO, " &
                  "DBO.TBL_FORMULARIOS_MODULOS.DS_MODULO FROM DBO.TBL_FORMULARIOS INNER JOIN DBO.TBL_USUARIOS_PERMISSOES_FILIAIS ON " &
                  "DBO.TBL_FORMULARIOS.CD_FORMULARIO = DBO.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FORMULARIO " &
                  "LEFT OUTER JOIN DBO.TBL_FORMULARIOS_MODULOS ON " &
                  "DBO.TBL_FORMULARIOS.CD_MODULO = DBO.TBL_FORMULARIOS_MODULOS.CD_MODULO " &
                  $"WHERE {Filtro}"

            ' This check runs before any tab branch, including the OLD tabs, and receives the user
            ' code and branch as raw text. If the prompt is declined nothing is written, and the
            ' search below usually finds no rows.
            If Not New Mivorio.Empresarial.Servico.Usuario(GetConnectionString).ValidarAcessoFilialUsuario(frm_Usuarios.lbl_Cod.Text, txt_Filial_Permissao.Text) Then
                If MsgBox("Não existem permissões para a Filial informada, Cadastrar?", vbYesNo, My.Application.Info.Title) = vbYes Then
                    ' A separate service instance, built from the same connection string, performs
                    ' the write, and the main window's status bar reports its start and end.
                    Dim Servico As New Mivorio.Empresarial.Servico.Usuario(GetConnectionString)
                    frm_Principal.st_Status.Text = "Gravando permissões para filial.."
                    ' Arguments go in the order branch, company, user, all as text, which differs
                    ' from the user-then-branch order of the check above.
                    Servico.GravarUsuariosPermissoesFiliais(txt_Filial_Permissao.Text, txt_Empresa_Permissao.Text, frm_Usuarios.lbl_Cod.Text)
                    frm_Principal.st_Status.Text = "Gravação das permissões concluída."
                End If
            End If

            ' Branches on the visible tab caption. A caption with no matching Case loads nothing,
            ' but the status still ends as "Pronto.".
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' Clearing first stops repeated searches from appending to earlier rows. A new
                    ' adapter from the connection string replaces the one held in the field, and
                    ' binding to Tables(0).TableName makes the BindingSource follow whatever table
                    ' the fill produced.
                    Ds_Ajuda.Clear()
                    Dt_Adapter_Ajuda = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Ajuda.Fill(Ds_Ajuda, 0)
                    Bs_Ajuda.DataSource = Ds_Ajuda
                    Bs_Ajuda.DataMember = Ds_Ajuda.Tables(0).TableName
                    nav_Bar_Ajuda.BindingSource = Bs_Ajuda
                    dgv_Acessos_Ajuda.DataSource = Bs_Ajuda
                    ' RowCount is read after the grid is bound, so an empty result shows the "no
                    ' records" message, and otherwise focus moves to the grid.
                    If dgv_Acessos_Ajuda.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Ajuda.Focus()
                    End If
                ' Follows the same clear, fill, bind and empty-check steps as Ajuda, but with the
                ' Faturamento DataSet, adapter, BindingSource, navigator and grid.
                Case "Faturamento"
                    Ds_Faturamento.Clear()
                    Dt_Adapter_Faturamento = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Faturamento.Fill(Ds_Faturamento, 0)
                    Bs_Faturamento.DataSource = Ds_Faturamento
                    Bs_Faturamento.DataMember = Ds_Faturamento.Tables(0).TableName
                    nav_Bar_Faturamento.BindingSource = Bs_Faturamento
                    dgv_Acessos_Faturamento.DataSource = Bs_Faturamento
                    If dgv_Acessos_Faturamento.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Faturamento.Focus()
                    End If
                ' Besides the permission grid, this tab loads user-level settings from
                ' TBL_USUARIOS that are not branch-specific.
                Case "Financeiro"
                    Dim v_X_Pesquisa_ContasPagar As String
                    Dim v_X_Pesquisa_ContasReceber As String

                    ' The grid is filled and checked exactly as in the other tabs before the extra
                    ' user fields are read.
                    Ds_Financeiro.Clear()
                    Dt_Adapter_Financeiro = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Financeiro.Fill(Ds_Financeiro, 0)
                    Bs_Financeiro.DataSource = Ds_Financeiro
                    Bs_Financeiro.DataMember = Ds_Financeiro.Tables(0).TableName
                    nav_Bar_Financeiro.BindingSource = Bs_Financeiro
                    dgv_Acessos_Financeiro.DataSource = Bs_Financeiro
                    If dgv_Acessos_Financeiro.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Financeiro.Focus()
                    End If

                    ' Busca_Campo_Tabela gets the current method and form names for its own
                    ' reporting, then the column, table and criteria. The returned text is stored
                    ' as a String and converted to Boolean by the If, so a value that cannot
                    ' convert throws into the Catch.
                    v_X_Pesquisa_ContasPagar = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")

                    ' A true flag selects combo item 1 and false selects item 0, so the combo's
                    ' item order must match this mapping.
                    If v_X_Pesquisa_ContasPagar Then
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 0
                    End If

                    ' Same lookup and mapping as the payables flag, but for receivable title
                    ' searches and their combo.
                    v_X_Pesquisa_ContasReceber = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")

                    If v_X_Pesquisa_ContasReceber Then
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 0
                    End If

                    ' The two maximum settlement values and the discount percent and amount are
                    ' copied to the text boxes exactly as returned, with no formatting or
                    ' validation here.
                    txt_VlMaximo_BaixaCP.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")
                    txt_VlMaximo_BaixaCR.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")
                    txt_PrMaximo_Desconto.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")
                    txt_VlMaximo_Desconto.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")
                ' Estoque repeats the shared pattern with its own DataSet, adapter, BindingSource,
                ' navigator and grid.
                Case "Estoque"
                    Ds_Estoque.Clear()
                    Dt_Adapter_Estoque = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Estoque.Fill(Ds_Estoque, 0)
                    Bs_Estoque.DataSource = Ds_Estoque
                    Bs_Estoque.DataMember = Ds_Estoque.Tables(0).TableName
                    nav_Bar_Estoque.BindingSource = Bs_Estoque
                    dgv_Acessos_Estoque.DataSource = Bs_Estoque
                    If dgv_Acessos_Estoque.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Estoque.Focus()
                    End If
                ' Compras repeats the shared pattern against its own set of objects.
                Case "Compras"
                    Ds_Compras.Clear()
                    Dt_Adapter_Compras = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Compras.Fill(Ds_Compras, 0)
                    Bs_Compras.DataSource = Ds_Compras
                    Bs_Compras.DataMember = Ds_Compras.Tables(0).TableName
                    nav_Bar_Compras.BindingSource = Bs_Compras
                    dgv_Acessos_Compras.DataSource = Bs_Compras
                    If dgv_Acessos_Compras.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Compras.Focus()
                    End If
                ' Here the tab caption "Gerenciador Empresa" has to match the module description
                ' stored in the database.
                Case "Gerenciador Empresa"
                    Ds_Gerenciador.Clear()
                    Dt_Adapter_Gerenciador = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Gerenciador.Fill(Ds_Gerenciador, 0)
                    Bs_Gerenciador.DataSource = Ds_Gerenciador
                    Bs_Gerenciador.DataMember = Ds_Gerenciador.Tables(0).TableName
                    nav_Bar_Gerenciador.BindingSource = Bs_Gerenciador
                    dgv_Acessos_Gerenciador.DataSource = Bs_Gerenciador
                    If dgv_Acessos_Gerenciador.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Gerenciador.Focus()
                    End If
                ' Contabilidade repeats the shared load and empty-result handling.
                Case "Contabilidade"
                    Ds_Contabilidade.Clear()
                    Dt_Adapter_Contabilidade = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Contabilidade.Fill(Ds_Contabilidade, 0)
                    Bs_Contabilidade.DataSource = Ds_Contabilidade
                    Bs_Contabilidade.DataMember = Ds_Contabilidade.Tables(0).TableName
                    nav_Bar_Contabilidade.BindingSource = Bs_Contabilidade
                    dgv_Acessos_Contabilidade.DataSource = Bs_Contabilidade
                    If dgv_Acessos_Contabilidade.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Contabilidade.Focus()
                    End If
                ' Both this tab and CT-e depend on captions with hyphens matching DS_MODULO
                ' exactly.
                Case "NF-e"
                    Ds_NFE.Clear()
                    Dt_Adapter_NFE = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_NFE.Fill(Ds_NFE, 0)
                    Bs_NFE.DataSource = Ds_NFE
                    Bs_NFE.DataMember = Ds_NFE.Tables(0).TableName
                    nav_Bar_NFE.BindingSource = Bs_NFE
                    dgv_Acessos_NFE.DataSource = Bs_NFE
                    If dgv_Acessos_NFE.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_NFE.Focus()
                    End If
                Case "CT-e"
                    Ds_CTE.Clear()
                    Dt_Adapter_CTE = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_CTE.Fill(Ds_CTE, 0)
                    Bs_CTE.DataSource = Ds_CTE
                    Bs_CTE.DataMember = Ds_CTE.Tables(0).TableName
                    nav_Bar_CTE.BindingSource = Bs_CTE
                    dgv_Acessos_CTE.DataSource = Bs_CTE
                    If dgv_Acessos_CTE.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_CTE.Focus()
                    End If
                ' The caption's accented spelling has to match the stored module text exactly, or
                ' the search returns nothing.
                Case "Administração"
                    Ds_Administracao.Clear()
                    Dt_Adapter_Administracao = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Administracao.Fill(Ds_Administracao, 0)
                    Bs_Administracao.DataSource = Ds_Administracao
                    Bs_Administracao.DataMember = Ds_Administracao.Tables(0).TableName
                    nav_Bar_Administracao.BindingSource = Bs_Administracao
                    dgv_Acessos_Administracao.DataSource = Bs_Administracao
                    If dgv_Acessos_Administracao.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Administracao.Focus()
                    End If
                ' The "Arquivos" tab loads into the objects named Exportacao, so the caption and
                ' the object names differ.
                Case "Arquivos"
                    Ds_Exportacao.Clear()
                    Dt_Adapter_Exportacao = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Exportacao.Fill(Ds_Exportacao, 0)
                    Bs_Exportacao.DataSource = Ds_Exportacao
                    Bs_Exportacao.DataMember = Ds_Exportacao.Tables(0).TableName
                    nav_Bar_Exportacao.BindingSource = Bs_Exportacao
                    dgv_Acessos_Exportacao.DataSource = Bs_Exportacao
                    If dgv_Acessos_Exportacao.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Exportacao.Focus()
                    End If
                ' This branch replaces the permission query and ignores the company and branch
                ' filter, reading TBL_USUARIOS_ACESSOS_EMPRESAS by CD_USUARIO. The service check
                ' above has already run by this point.
                Case "Empresas OLD"
                    Sql = "SELECT * FROM DBO.TBL_USUARIOS_ACESSOS_EMPRESAS WHERE CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text
                    Ds_Empresas.Clear()
                    Dt_Adapter_Empresas = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Empresas.Fill(Ds_Empresas, 0)
                    Bs_Empresas.DataSource = Ds_Empresas
                    Bs_Empresas.DataMember = Ds_Empresas.Tables(0).TableName
                    nav_Bar_Empresas.BindingSource = Bs_Empresas
                    dgv_Empresas.DataSource = Bs_Empresas
                    If dgv_Empresas.RowCount = 0 Then
                        ' When the user has no rows, one row is copied from every company in
                        ' TBL_EMPRESAS. When rows were inserted, the procedure then calls itself to
                        ' rebind the grid, so the branch-permission prompt can appear a second time.
                        Dim Inseridos_Empresas As Object = Nothing
                        ' The second argument to Execute returns the number of inserted rows. If
                        ' it is still Nothing, CInt gives 0 and no new search runs.
                        CnBanco.Execute("INSERT INTO TBL_USUARIOS_ACESSOS_EMPRESAS (CD_EMPRESA, DS_EMPRESA, CD_USUARIO) SELECT CD_EMPRESA, DS_EMPRESA, " & frm_Usuarios.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS", Inseridos_Empresas)
                        If CInt(Inseridos_Empresas) > 0 Then
                            ' The new search finds the inserted rows, so the grid is no longer
                            ' empty and the recursion stops. If nothing was inserted, the grid
                            ' stays empty and no message is shown.
                            Call Pesquisar()
                        End If
                    Else
                        dgv_Empresas.Focus()
                    End If
                Case "Filiais OLD"
                    ' Same approach as the companies tab, against TBL_USUARIOS_ACESSOS_FILIAIS
                    ' filtered only by user.
                    Sql = "SELECT * FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS WHERE CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text
                    Ds_Filiais.Clear()
                    Dt_Adapter_Filiais = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Filiais.Fill(Ds_Filiais, 0)
                    Bs_Filiais.DataSource = Ds_Filiais
                    Bs_Filiais.DataMember = Ds_Filiais.Tables(0).TableName
                    nav_Bar_Filial.BindingSource = Bs_Filiais
                    dgv_Filial.DataSource = Bs_Filiais
                    If dgv_Filial.RowCount = 0 Then
                        Dim Inseridos_Filiais As Object = Nothing
                        ' Every row of TBL_EMPRESAS_FILIAIS is copied for this user, with no
                        ' filter by company, and the user code is written in as a literal column
                        ' value.
                        CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_ACESSOS_FILIAIS (CD_FILIAL, DS_FILIAL, CD_USUARIO) SELECT CD_FILIAL, DS_FILIAL, " & frm_Usuarios.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS_FILIAIS", Inseridos_Filiais)
                        If CInt(Inseridos_Filiais) > 0 Then
                            ' Searching again binds the newly inserted branches, and on that pass
                            ' the Else branch moves focus to the grid.
                            Call Pesquisar()
                        End If
                    Else
                        dgv_Filial.Focus()
                    End If
                ' The "Cereais" tab uses the objects named Agricola and otherwise follows the
                ' shared pattern.
                Case "Cereais"
                    Ds_Agricola.Clear()
                    Dt_Adapter_Agricola = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
                    Dt_Adapter_Agricola.Fill(Ds_Agricola, 0)
                    Bs_Agricola.DataSource = Ds_Agricola
                    Bs_Agricola.DataMember = Ds_Agricola.Tables(0).TableName
                    nav_Bar_Agricola.BindingSource = Bs_Agricola
                    dgv_Acessos_Agricola.DataSource = Bs_Agricola
                    If dgv_Acessos_Agricola.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Agricola.Focus()
                    End If
            End Select

            ' The indicator is stopped and the status reset only on the normal path; the Catch
            ' below does neither.
            Loading_Fim(False)
            Sql = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            ' The message and the method name are joined with CR LF and passed, with the form
            ' name, to the shared error handler, so no exception leaves this procedure.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
