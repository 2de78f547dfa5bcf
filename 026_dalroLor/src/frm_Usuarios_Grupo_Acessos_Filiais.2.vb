' Loads the permission rows of one user group, for one company and branch, into the grid on
' whichever module tab is selected, and prepares those grids' columns. Pesquisar builds one query
' from the group code on frm_Usuarios_Grupo, the selected tab's caption and the two company/branch
' text boxes. It then branches on that caption to pick the tab's own DataSet, adapter,
' BindingSource, navigator and grid, all form fields that keep the last result between calls. The
' adapters reuse the connection string of the shared ADODB connection CnBanco, which is also used
' directly for inserts. Alinha_Header sets grid column behaviour that only has effect if it runs
' before Pesquisar binds the grids.
Imports ADODB
Imports System.Data.OleDb
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits Form

    ''' <summary>
    ''' Refreshes only the tab currently selected, so switching tabs needs a new call to show that
    ''' module's rows; other tabs keep whatever they were last filled with.
    ''' </summary>
    Private Sub Pesquisar(Optional ByVal X_Nova_Pesquisa As Boolean = True)
        Try
            ' Called before the status text, the loading indicator or the query are touched, so
            ' any exception it raises goes straight to the Catch with nothing yet changed on
            ' screen.
            Gerar_Dados_Permissoes()
            ' frm_Chamou is filled with this form's name only when empty, so a value already set
            ' by whoever opened the form is kept.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            ' DoEvents lets the form repaint the status text before the blocking database fill
            ' starts; without it the label would only change after the search had finished.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            ' Paired with Loading_Fim at the end of the Try block; both are passed False.
            Loading_Inicia(False)
            'VARIÁVEIS
            Dim X_SQL As String = "SELECT dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_GRUPO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_FORMULARIO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.NR_DIAS_ALTERAR_DADOS, dbo.TBL_FORMULARIOS.DS_FORMULARIO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_HABILITA_CAMPOS, " &
                "dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_ACESSO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_VISUALIZAR, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_EXCLUIR, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_ALTERAR, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_INCLUIR, " &
                "dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_OCULTA_PESQUISA, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.X_METODO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_CAMPO, dbo.TBL_FORMULARIOS_MODULOS.DS_MODULO " &
                "FROM dbo.TBL_FORMULARIOS INNER JOIN dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS ON dbo.TBL_FORMULARIOS.CD_FORMULARIO = dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_FORMULARIO LEFT OUTER JOIN " &
                "dbo.TBL_FORMULARIOS_MODULOS ON dbo.TBL_FORMULARIOS.CD_MODULO = dbo.TBL_FORMULARIOS_MODULOS.CD_MODULO " &
                "WHERE dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & " " &
                "AND dbo.TBL_FORMULARIOS_MODULOS.DS_MODULO = '" & tab_Acessos.SelectedTab.Text & "' AND (dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_EMPRESA = " & Val(txt_Empresa_Permissao.Text) & ") AND (dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CD_FILIAL = " & Val(txt_Filial_Permissao.Text) & ")"
            ' The query joins permissions to TBL_FORMULARIOS and left-joins modules, but the WHERE
            ' test on DS_MODULO drops rows whose form has no module, so only forms of the tab's
            ' module remain. The tab caption is compared verbatim, so captions must match
            ' DS_MODULO exactly. Val turns the company and branch boxes into numbers: "12" gives
            ' 12, "12abc" gives 12, and empty text gives 0. The group code is inserted as raw
            ' label text, so it must be numeric.
            Select Case tab_Acessos.SelectedTab.Text
                ' Every module case follows the same steps: clear the DataSet so a repeat search
                ' does not add rows to the previous result, fill it through a new OleDb adapter,
                ' and bind its first table. The BindingSource is shared by the navigator and the
                ' grid so both move through the same current row.
                Case "Ajuda"
                    Ds_Ajuda.Clear()
                    Dt_Adapter_Ajuda = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
                    Dt_Adapter_Ajuda.Fill(Ds_Ajuda, 0)
                    Bs_Ajuda.DataSource = Ds_Ajuda
                    Bs_Ajuda.DataMember = Ds_Ajuda.Tables(0).TableName
                    nav_Bar_Ajuda.BindingSource = Bs_Ajuda
                    dgv_Acessos_Ajuda.DataSource = Bs_Ajuda
                    ' An empty result only shows a message; the grid stays bound to the empty
                    ' table.
                    If dgv_Acessos_Ajuda.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Ajuda.Focus()
                    End If
                ' Same steps as the other module tabs, using the Faturamento fields.
                Case "Faturamento"
                    Ds_Faturamento.Clear()
                    Dt_Adapter_Faturamento = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' Besides the permission grid, this tab also loads group-wide financial settings
                ' from TBL_USUARIOS_GRUPO, filtered by group code only, not by the chosen company
                ' or branch.
                Case "Financeiro"
                    Ds_Financeiro.Clear()
                    Dt_Adapter_Financeiro = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                    ' The lookup result is read as a Boolean: true selects item 1 of the combo and
                    ' anything else selects item 0, so the combo lists must keep that two-item
                    ' order.
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CP", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text, "", "") Then
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 0
                    End If
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CR", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text, "", "") Then
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 0
                    End If
                    ' The four limit values are copied into the text boxes as returned, with no
                    ' formatting or validation at this point.
                    txt_VlMaximo_BaixaCP.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text, "", "")
                    txt_VlMaximo_BaixaCR.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text, "", "")
                    txt_PrMaximo_Desconto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text, "", "")
                    txt_VlMaximo_Desconto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text, "", "")
                ' Same steps as the other module tabs, using the Estoque fields.
                Case "Estoque"
                    Ds_Estoque.Clear()
                    Dt_Adapter_Estoque = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' Same steps as the other module tabs, using the Compras fields.
                Case "Compras"
                    Ds_Compras.Clear()
                    Dt_Adapter_Compras = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' The caption "Gerenciador Empresa" maps to the Gerenciador fields.
                Case "Gerenciador Empresa"
                    Ds_Gerenciador.Clear()
                    Dt_Adapter_Gerenciador = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' Same steps as the other module tabs, using the Contabilidade fields.
                Case "Contabilidade"
                    Ds_Contabilidade.Clear()
                    Dt_Adapter_Contabilidade = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' Same steps as the other module tabs, using the NF-e fields.
                Case "NF-e"
                    Ds_NFE.Clear()
                    Dt_Adapter_NFE = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' Same steps as the other module tabs, using the CT-e fields.
                Case "CT-e"
                    Ds_CTE.Clear()
                    Dt_Adapter_CTE = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' The accented caption "Administração" must match exactly; it maps to the
                ' Administracao fields.
                Case "Administração"
                    Ds_Administracao.Clear()
                    Dt_Adapter_Administracao = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' The caption "Arquivos" is bound to the Exportacao fields, so changing either the
                ' caption or these fields needs the other checked as well.
                Case "Arquivos"
                    Ds_Exportacao.Clear()
                    Dt_Adapter_Exportacao = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
                ' This tab discards the module query and reads TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS
                ' for the group alone, ignoring the company and branch boxes.
                Case "Empresas OLD"
                    X_SQL = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS WHERE CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text
                    Ds_Empresas.Clear()
                    Dt_Adapter_Empresas = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
                    Dt_Adapter_Empresas.Fill(Ds_Empresas, 0)
                    Bs_Empresas.DataSource = Ds_Empresas
                    Bs_Empresas.DataMember = Ds_Empresas.Tables(0).TableName
                    nav_Bar_Empresas.BindingSource = Bs_Empresas
                    dgv_Empresas.DataSource = Bs_Empresas
                    ' When the group has no rows yet, one row per company in TBL_EMPRESAS is
                    ' inserted for it. The method then calls itself to reload, re-running the
                    ' whole search for the same tab. After that inner call returns, the outer call
                    ' still reaches Loading_Fim and the status update.
                    If dgv_Empresas.RowCount = 0 Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS (CD_EMPRESA, DS_EMPRESA, CD_GRUPO) SELECT CD_EMPRESA, DS_EMPRESA, " & frm_Usuarios_Grupo.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS")
                        Pesquisar()
                    Else
                        dgv_Empresas.Focus()
                    End If
                ' Same pattern for branches: reads TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS by group
                ' only.
                Case "Filiais OLD"
                    X_SQL = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS WHERE CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text
                    Ds_Filiais.Clear()
                    Dt_Adapter_Filiais = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
                    Dt_Adapter_Filiais.Fill(Ds_Filiais, 0)
                    Bs_Filiais.DataSource = Ds_Filiais
                    Bs_Filiais.DataMember = Ds_Filiais.Tables(0).TableName
                    nav_Bar_Filial.BindingSource = Bs_Filiais
                    dgv_Filial.DataSource = Bs_Filiais
                    ' Seeds every row of TBL_EMPRESAS_FILIAIS for the group, whatever company it
                    ' belongs to, then reloads through the recursive call.
                    If dgv_Filial.RowCount = 0 Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS (CD_FILIAL, DS_FILIAL, CD_GRUPO) SELECT CD_FILIAL, DS_FILIAL, " & frm_Usuarios_Grupo.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS_FILIAIS")
                        Pesquisar()
                    Else
                        dgv_Filial.Focus()
                    End If
                ' The caption "Cereais" maps to the Agricola fields.
                Case "Cereais"
                    Ds_Agricola.Clear()
                    Dt_Adapter_Agricola = New OleDbDataAdapter(X_SQL, CType(CnBanco, ADODB.Connection).ConnectionString)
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
            ' Reached only when the Try block runs to its end; a caption matching no Case skips
            ' all loading but still ends here with "Pronto.".
            Loading_Fim(False)
            X_SQL = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            ' Any failure in the query, a lookup or the binding is reported with the method name.
            ' The status text keeps its "Aguarde" message and Loading_Fim is not called.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the permission grids' columns and is meant to run before Pesquisar assigns their
    ''' DataSource.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'ALINHA O HEADER DO DATAGRIDVIEW
            dgv_Acessos_Faturamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Columns(0) requires each grid to already have designer-defined columns. If any grid
            ' has none, the index error jumps to the Catch and every later line, including the
            ' AutoGenerateColumns settings, is skipped.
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
            ' With automatic columns off, binding to the query result fills only the columns
            ' already on each grid, matched by their data property names, instead of adding one
            ' column per SQL field. This must be set before the first binding, because turning it
            ' off later does not remove columns that were already generated. It is set for sixteen
            ' grids, two more than the header alignment above.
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
        Catch ex As Exception
            ' Errors are reported under this method's name, so a failure here is distinguishable
            ' from one in Pesquisar.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
