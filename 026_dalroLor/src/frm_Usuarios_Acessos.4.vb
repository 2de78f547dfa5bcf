' Loads and shows one user's access rights, one module per tab. Pesquisar builds a query from the
' user code in frm_Usuarios.lbl_Cod and from the selected tab's caption, then fills that tab's own
' dataset, adapter, binding source, navigator and grid. The Financeiro tab also reads user limits
' and flags from TBL_USUARIOS. The two OLD tabs read separate per-user tables and seed them from
' the company and branch tables when they are empty. Alinha_Header sets the grids' layout before
' any data is bound, and FormClosed clears the shared frm_Nome and frm_Chamou values that
' Pesquisar relies on.
Imports ADODB
Imports System.Data.OleDb

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes only the grid of the currently selected tab, so it must run again after every tab
    ''' change. Each module repeats the same steps on its own objects: clear, fill, bind, then focus
    ''' the grid or warn that nothing was found. A tab caption that matches no Case loads nothing,
    ''' but the status text still changes.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            ' frm_Chamou is filled only while it is still empty, so a value set earlier survives
            ' repeated searches until FormClosed resets it.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Sql_Query = ""

            ' The tab caption is both the Case key below and the DS_MODULO value compared here, so
            ' renaming a tab changes which rows match. For example, user code 7 on the Estoque tab
            ' gives "...CD_CODUSUARIO = 7 AND ...DS_MODULO = 'Estoque'".
            Dim Filtro As String = "DBO.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & " AND " & _
                                   "DBO.TBL_FORMULARIOS_MODULOS.DS_MODULO = '" & tab_Acessos.SelectedTab.Text & "'"

            ' The status text and the waiting state are set before the query runs and are reset by
            ' the matching Loading_Fim and "Pronto." after the Select Case.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia(False)


            ' Forms without a TBL_FORMULARIOS_MODULOS row get a NULL DS_MODULO from the outer
            ' join. They never equal the tab caption in the WHERE clause, so they do not appear on
            ' any tab.
            Sql_Query = "SELECT DBO.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.NR_DIAS_ALTERAR_DADOS, " & _
                        "DBO.TBL_FORMULARIOS.DS_FORMULARIO, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.DS_CAMPO_ORDENAR, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_HABILITA_CAMPOS, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_ACESSO, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_VISUALIZAR, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_EXCLUIR, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_ALTERAR, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_INCLUIR, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_OCULTA_PESQUISA, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.X_METODO, " & _
                        "DBO.TBL_USUARIOS_PERMISSOES.CD_CAMPO, " & _
                        "DBO.TBL_FORMULARIOS_MODULOS.DS_MODULO " & _
                        "FROM DBO.TBL_FORMULARIOS " & _
                        "INNER JOIN DBO.TBL_USUARIOS_PERMISSOES ON DBO.TBL_FORMULARIOS.CD_FORMULARIO = DBO.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO " & _
                        "LEFT OUTER JOIN DBO.TBL_FORMULARIOS_MODULOS ON DBO.TBL_FORMULARIOS.CD_MODULO = DBO.TBL_FORMULARIOS_MODULOS.CD_MODULO " & _
                        "WHERE " & Filtro

            ' Every Case uses the dataset, adapter, binding source, navigator and grid that belong
            ' to its tab. Copying a branch for a new module means renaming all five objects, or
            ' one tab will overwrite another tab's data.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' Clear empties the rows but keeps the table, so Fill reloads into the same
                    ' table and the binding does not accumulate old rows.
                    Ds_Ajuda.Clear()

                    ' The adapter is created from CnBanco's connection string and stored in the
                    ' tab's field, replacing the one from the previous search.
                    Dt_Adapter_Ajuda = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Ajuda.Fill(Ds_Ajuda, 0)

                    ' DataMember takes the name of whatever table Fill created first, so the
                    ' binding does not depend on a hard-coded table name.
                    Bs_Ajuda.DataSource = Ds_Ajuda
                    Bs_Ajuda.DataMember = Ds_Ajuda.Tables(0).TableName

                    ' The navigator and the grid share one binding source, so moving in either
                    ' keeps both on the same current row.
                    nav_Bar_Ajuda.BindingSource = Bs_Ajuda
                    dgv_Acessos_Ajuda.DataSource = Bs_Ajuda



                    ' An empty result only shows a message; the empty binding stays in place so
                    ' the grid shows no stale rows.
                    If dgv_Acessos_Ajuda.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Ajuda.Focus()

                    End If

                Case "Faturamento"
                    Ds_Faturamento.Clear()
                    Dt_Adapter_Faturamento = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Faturamento.Fill(Ds_Faturamento, 0)

                    Bs_Faturamento.DataSource = Ds_Faturamento
                    Bs_Faturamento.DataMember = Ds_Faturamento.Tables(0).TableName

                    nav_Bar_Faturamento.BindingSource = Bs_Faturamento
                    dgv_Acessos_Faturamento.DataSource = Bs_Faturamento


                    If dgv_Acessos_Faturamento.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Faturamento.Focus()

                    End If

                Case "Financeiro"
                    Ds_Financeiro.Clear()
                    Dt_Adapter_Financeiro = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Financeiro.Fill(Ds_Financeiro, 0)

                    Bs_Financeiro.DataSource = Ds_Financeiro
                    Bs_Financeiro.DataMember = Ds_Financeiro.Tables(0).TableName

                    nav_Bar_Financeiro.BindingSource = Bs_Financeiro
                    dgv_Acessos_Financeiro.DataSource = Bs_Financeiro


                    If dgv_Acessos_Financeiro.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Financeiro.Focus()
                    End If


                    ' Besides the permission grid, this tab loads per-user settings from
                    ' TBL_USUARIOS through Busca_Campo_Tabela, filtered by the same user code as
                    ' the main query. Each value is read in a separate call.
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CP",
                                          "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "") Then
                        ' The stored flag maps to the combo position: index 1 when it is true and
                        ' index 0 otherwise. The combos must therefore keep their items in that
                        ' order.
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 0
                    End If

                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CR",
                                          "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "") Then
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 0
                    End If

                    ' The four limit boxes receive the stored column values as text, with no
                    ' formatting applied here.
                    txt_VlMaximo_BaixaCP.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP",
                                                                    "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")

                    txt_VlMaximo_BaixaCR.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR",
                                                                    "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")

                    txt_PrMaximo_Desconto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO",
                                                                    "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")

                    txt_VlMaximo_Desconto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO",
                                                                    "TBL_USUARIOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text, "", "")

                ' Estoque, Compras, Gerenciador Empresa, Contabilidade, NF-e, CT-e, Administração,
                ' Arquivos and Cereais follow the same steps as Ajuda, each on its own objects.
                Case "Estoque"
                    Ds_Estoque.Clear()
                    Dt_Adapter_Estoque = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Estoque.Fill(Ds_Estoque, 0)

                    Bs_Estoque.DataSource = Ds_Estoque
                    Bs_Estoque.DataMember = Ds_Estoque.Tables(0).TableName

                    nav_Bar_Estoque.BindingSource = Bs_Estoque
                    dgv_Acessos_Estoque.DataSource = Bs_Estoque

                    If dgv_Acessos_Estoque.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Estoque.Focus()
                    End If

                Case "Compras"
                    Ds_Compras.Clear()
                    Dt_Adapter_Compras = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Compras.Fill(Ds_Compras, 0)

                    Bs_Compras.DataSource = Ds_Compras
                    Bs_Compras.DataMember = Ds_Compras.Tables(0).TableName

                    nav_Bar_Compras.BindingSource = Bs_Compras
                    dgv_Acessos_Compras.DataSource = Bs_Compras

                    If dgv_Acessos_Compras.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Compras.Focus()
                    End If

                Case "Gerenciador Empresa"
                    Ds_Gerenciador.Clear()
                    Dt_Adapter_Gerenciador = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Gerenciador.Fill(Ds_Gerenciador, 0)

                    Bs_Gerenciador.DataSource = Ds_Gerenciador
                    Bs_Gerenciador.DataMember = Ds_Gerenciador.Tables(0).TableName

                    nav_Bar_Gerenciador.BindingSource = Bs_Gerenciador
                    dgv_Acessos_Gerenciador.DataSource = Bs_Gerenciador

                    If dgv_Acessos_Gerenciador.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Gerenciador.Focus()
                    End If

                Case "Contabilidade"
                    Ds_Contabilidade.Clear()
                    Dt_Adapter_Contabilidade = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Contabilidade.Fill(Ds_Contabilidade, 0)

                    Bs_Contabilidade.DataSource = Ds_Contabilidade
                    Bs_Contabilidade.DataMember = Ds_Contabilidade.Tables(0).TableName

                    nav_Bar_Contabilidade.BindingSource = Bs_Contabilidade
                    dgv_Acessos_Contabilidade.DataSource = Bs_Contabilidade

                    If dgv_Acessos_Contabilidade.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Contabilidade.Focus()
                    End If

                Case "NF-e"
                    Ds_NFE.Clear()
                    Dt_Adapter_NFE = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_NFE.Fill(Ds_NFE, 0)

                    Bs_NFE.DataSource = Ds_NFE
                    Bs_NFE.DataMember = Ds_NFE.Tables(0).TableName

                    nav_Bar_NFE.BindingSource = Bs_NFE
                    dgv_Acessos_NFE.DataSource = Bs_NFE


                    If dgv_Acessos_NFE.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_NFE.Focus()
                    End If

                Case "CT-e"
                    Ds_CTE.Clear()
                    Dt_Adapter_CTE = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_CTE.Fill(Ds_CTE, 0)

                    Bs_CTE.DataSource = Ds_CTE
                    Bs_CTE.DataMember = Ds_CTE.Tables(0).TableName

                    nav_Bar_CTE.BindingSource = Bs_CTE
                    dgv_Acessos_CTE.DataSource = Bs_CTE


                    If dgv_Acessos_CTE.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_CTE.Focus()
                    End If

                Case "Administração"
                    Ds_Administracao.Clear()

                    Dt_Adapter_Administracao = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Administracao.Fill(Ds_Administracao, 0)

                    Bs_Administracao.DataSource = Ds_Administracao
                    Bs_Administracao.DataMember = Ds_Administracao.Tables(0).TableName

                    nav_Bar_Administracao.BindingSource = Bs_Administracao
                    dgv_Acessos_Administracao.DataSource = Bs_Administracao

                    If dgv_Acessos_Administracao.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Administracao.Focus()
                    End If

                Case "Arquivos"
                    Ds_Exportacao.Clear()

                    Dt_Adapter_Exportacao = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Exportacao.Fill(Ds_Exportacao, 0)

                    Bs_Exportacao.DataSource = Ds_Exportacao
                    Bs_Exportacao.DataMember = Ds_Exportacao.Tables(0).TableName

                    nav_Bar_Exportacao.BindingSource = Bs_Exportacao
                    dgv_Acessos_Exportacao.DataSource = Bs_Exportacao

                    If dgv_Acessos_Exportacao.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Exportacao.Focus()
                    End If

                ' This tab ignores the module filter and the shared query text, and reads the
                ' user's rows directly by CD_USUARIO.
                Case "Empresas OLD"
                    Sql_Query = "SELECT * FROM DBO.TBL_USUARIOS_ACESSOS_EMPRESAS WHERE CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text
                    Ds_Empresas.Clear()

                    Dt_Adapter_Empresas = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Empresas.Fill(Ds_Empresas, 0)

                    Bs_Empresas.DataSource = Ds_Empresas
                    Bs_Empresas.DataMember = Ds_Empresas.Tables(0).TableName

                    nav_Bar_Empresas.BindingSource = Bs_Empresas
                    dgv_Empresas.DataSource = Bs_Empresas


                    ' With no rows, the user is given one row for each company in TBL_EMPRESAS
                    ' instead of being shown the "no records" message.
                    If dgv_Empresas.RowCount = 0 Then
                        Dim Inseridos As Object = Nothing
                        ' The ADODB Execute call returns the number of affected rows through
                        ' Inseridos, which tells the next line whether anything was seeded.
                        CnBanco.Execute("INSERT INTO TBL_USUARIOS_ACESSOS_EMPRESAS (CD_EMPRESA, DS_EMPRESA, CD_USUARIO) SELECT CD_EMPRESA, DS_EMPRESA, " & frm_Usuarios.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS", Inseridos)
                        ' The recursive call reloads the grid with the new rows; on that second
                        ' pass the grid is no longer empty, so seeding happens at most once. If
                        ' TBL_EMPRESAS is empty, nothing is inserted, and the tab stays blank with
                        ' no message and no focus.
                        If CInt(Inseridos) > 0 Then Call Pesquisar()
                    Else
                        dgv_Empresas.Focus()
                    End If

                ' Works like Empresas OLD, but on the branch table: it reads
                ' TBL_USUARIOS_ACESSOS_FILIAIS and seeds from TBL_EMPRESAS_FILIAIS.
                Case "Filiais OLD"
                    Sql_Query = "SELECT * FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS WHERE CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text
                    Ds_Filiais.Clear()

                    Dt_Adapter_Filiais = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Filiais.Fill(Ds_Filiais, 0)

                    Bs_Filiais.DataSource = Ds_Filiais
                    Bs_Filiais.DataMember = Ds_Filiais.Tables(0).TableName

                    nav_Bar_Filial.BindingSource = Bs_Filiais
                    dgv_Filial.DataSource = Bs_Filiais

                    If dgv_Filial.RowCount = 0 Then
                        Dim Inseridos As Object = Nothing
                        CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_ACESSOS_FILIAIS (CD_FILIAL, DS_FILIAL, CD_USUARIO) SELECT CD_FILIAL, DS_FILIAL, " & frm_Usuarios.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS_FILIAIS", Inseridos)
                        ' As with companies, the second call finds rows and stops. That inner call
                        ' runs its own Loading_Inicia and Loading_Fim, then control returns here
                        ' and this call's Loading_Fim runs as well.
                        If CInt(Inseridos) > 0 Then Call Pesquisar()
                    Else
                        dgv_Filial.Focus()
                    End If

                Case "Cereais"
                    Ds_Agricola.Clear()
                    Dt_Adapter_Agricola = New OleDbDataAdapter(Sql_Query, CnBanco.ConnectionString)
                    Dt_Adapter_Agricola.Fill(Ds_Agricola, 0)

                    Bs_Agricola.DataSource = Ds_Agricola
                    Bs_Agricola.DataMember = Ds_Agricola.Tables(0).TableName

                    nav_Bar_Agricola.BindingSource = Bs_Agricola
                    dgv_Acessos_Agricola.DataSource = Bs_Agricola

                    If dgv_Acessos_Agricola.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                               "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else
                        dgv_Acessos_Agricola.Focus()

                    End If

            End Select

            ' This is reached only when no exception occurred; on failure the Catch block handles
            ' the end of the search.
            Loading_Fim(False)

            Sql_Query = String.Empty

            ' "Pronto." shows that the search for the current tab has finished, whether or not it
            ' found rows.
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            ' Any failure in the search is reported with the method name; Trata_Erros ends the
            ' waiting state set at the start.
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the grid layout: it centers the header of the first column and stops columns from
    ''' being generated automatically. Only the columns defined on the form will show, bound by
    ''' their DataPropertyName. AutoGenerateColumns takes effect only if it is set before a
    ''' DataSource is assigned, so this must run before Pesquisar first binds any grid.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            ' Columns(0) throws if a grid has no columns at design time. The Catch block then
            ' reports the error and skips every remaining line, including the AutoGenerateColumns
            ' settings.
            dgv_Acessos_Faturamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Financeiro.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Estoque.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Compras.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Contabilidade.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Gerenciador.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_NFE.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Administracao.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Exportacao.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_CTE.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Empresas.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Filial.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Agricola.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Ajuda.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_CRM_Email.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Seventeen grids get this setting, while only fifteen have their headers aligned
            ' above. dgv_Natureza_Estoque and dgv_Conta_Corrente are the two that appear only in
            ' this list.
            dgv_Acessos_Faturamento.AutoGenerateColumns = False
            dgv_Acessos_Financeiro.AutoGenerateColumns = False
            dgv_Acessos_Estoque.AutoGenerateColumns = False
            dgv_Acessos_Compras.AutoGenerateColumns = False
            dgv_Acessos_Contabilidade.AutoGenerateColumns = False
            dgv_Acessos_Gerenciador.AutoGenerateColumns = False
            dgv_Acessos_NFE.AutoGenerateColumns = False
            dgv_Acessos_Administracao.AutoGenerateColumns = False
            dgv_Acessos_Exportacao.AutoGenerateColumns = False
            dgv_Acessos_CTE.AutoGenerateColumns = False
            dgv_Empresas.AutoGenerateColumns = False
            dgv_Filial.AutoGenerateColumns = False
            dgv_Acessos_Agricola.AutoGenerateColumns = False
            dgv_Natureza_Estoque.AutoGenerateColumns = False
            dgv_Conta_Corrente.AutoGenerateColumns = False
            dgv_Acessos_Ajuda.AutoGenerateColumns = False
            dgv_CRM_Email.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the shared form-name values, so the next opening of the form starts with an empty
    ''' frm_Chamou, which Pesquisar then fills from frm_Nome.
    ''' </summary>
    Private Sub frm_Usuarios_Acessos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
