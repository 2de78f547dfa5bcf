' For the module whose caption is on the selected tab of tab_Acessos, this form first makes sure
' the group in frm_Usuarios_Grupo.lbl_Cod has a permission row for every form of that module, then
' loads that group's rows into the tab's own dataset, binding source, navigator and grid.
' Pesquisar calls Gerar_Dados_Permissoes before it builds its query, so forms with no row yet show
' up in the same search. Both methods share the tab caption as the module key, the group code read
' from another form's label, and the ADO connection ConexaoBd.CnBanco, whose connection string the
' OleDb adapters also use. The Financeiro tab also shows group-level limits. The company and
' branch tabs copy rows from master tables when the group has none, then search again.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports System.Math

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the module code from the tab caption and lists that module's forms that have no row in
    ''' TBL_USUARIOS_GRUPO_PERMISSOES for the group. It then appends one row per missing form,
    ''' setting only CD_GRUPO and CD_FORMULARIO. Any error goes to Trata_Erros and is not rethrown,
    ''' so Pesquisar carries on with its search even when this step fails.
    ''' </summary>
    Private Sub Gerar_Dados_Permissoes()
        Try

            Dim X_Cod_Modulo As String

            ' The status text names the module being searched, and DoEvents lets the label repaint
            ' before the blocking database calls that follow.
            st_Pesquisa.Text = "Aguarde... Pesquisando Módulo [" & tab_Acessos.SelectedTab.Text & "]."
            System.Windows.Forms.Application.DoEvents()

            ' Reads CD_MODULO for the row whose DS_MODULO equals the tab caption. Single quotes
            ' are doubled so a caption with an apostrophe stays inside the SQL literal; for
            ' example "D'Água" is sent as 'D''Água'.
            X_Cod_Modulo = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                   Me.Name,
                                                   "CD_MODULO",
                                                   "TBL_FORMULARIOS_MODULOS",
                                                   "DS_MODULO = '" & Replace(tab_Acessos.SelectedTab.Text, "'", "''") & "'",
                                                   "",
                                                   "")
            ' The module code is pasted unquoted into the next query, so it must be numeric. When
            ' the caption matches no module and the lookup returns something non-numeric, no rows
            ' are generated.
            If IsNumeric(X_Cod_Modulo) Then
                ' Both recordsets are created before the inner Try so that the Finally block can
                ' reach both of them, even when the failure happens before X_Rst1 is opened.
                Dim X_Rst_Aux As New ADODB.Recordset
                Dim X_Rst1 As New ADODB.Recordset
                Dim X_Query As String = ""

                Try
                With X_Rst_Aux
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' With a client-side cursor, RecordCount gives the real number of rows (a
                    ' server-side forward-only cursor reports -1), and the test below relies on
                    ' that count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The NOT IN subquery makes repeated calls add nothing: forms that already
                    ' have a row for the group are left out. For example, if the module holds
                    ' forms 10, 11 and 12 and group 5 already has form 11, only 10 and 12 are
                    ' returned. The group code comes from lbl_Cod.Text and is pasted as a number.
                    X_Query = "SELECT CD_FORMULARIO FROM DBO.TBL_FORMULARIOS WHERE CD_MODULO = " & X_Cod_Modulo &
                              " AND CD_FORMULARIO NOT IN(SELECT CD_FORMULARIO " &
                              "FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES WHERE CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & ")"

                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name,
                                           Me.Name,
                                           0,
                                           X_Rst_Aux,
                                           X_Query)

                    X_Query = String.Empty
                    ' When no form is missing, nothing is opened for writing, and X_Rst1 stays
                    ' closed for the Finally block.
                    If .RecordCount > 0 Then
                        With X_Rst1
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' The filter on group 0 opens the permission table only for its column
                            ' layout and for AddNew. Any rows that group 0 has are loaded but not
                            ' touched.
                            X_Query = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES WHERE CD_GRUPO = 0"

                            ' The connection argument is omitted, so Open uses the
                            ' ActiveConnection set above. The dynamic cursor with pessimistic
                            ' locking makes the recordset writable.
                            .Open(X_Query, ,
                                  ADODB.CursorTypeEnum.adOpenDynamic,
                                  ADODB.LockTypeEnum.adLockPessimistic)

                            X_Query = String.Empty

                            ' Each AddNew/Update pair writes one row at once, not in a batch. With
                            ' the example above, rows (5, 10) and (5, 12) are inserted, and
                            ' X_Rst_Aux is walked until EOF.
                            Do Until X_Rst_Aux.EOF
                                .AddNew()
                                .Fields("CD_GRUPO").Value = frm_Usuarios_Grupo.lbl_Cod.Text
                                .Fields("CD_FORMULARIO").Value = X_Rst_Aux.Fields("CD_FORMULARIO").Value
                                .Update()
                                X_Rst_Aux.MoveNext()
                            Loop
                        End With
                    End If
                    ' On the normal path X_Rst_Aux is closed and released here, so the Finally
                    ' block passes Nothing to Fechar_Recordset. On an exception it passes the
                    ' still-open recordset instead.
                    .Close()
                    X_Rst_Aux = Nothing
                End With
                Finally
                    ' The State check comes first because EditMode can only be read on an open
                    ' recordset. If an error struck between AddNew and Update, CancelUpdate
                    ' discards that half-built row before the recordset is closed.
                    If X_Rst1.State <> ADODB.ObjectStateEnum.adStateClosed AndAlso X_Rst1.EditMode <> ADODB.EditModeEnum.adEditNone Then X_Rst1.CancelUpdate()
                    Call Fechar_Recordset(X_Rst1)
                    Call Fechar_Recordset(X_Rst_Aux)
                End Try
            End If

        Catch ex As Exception
            ' The message includes the current method's name so the report shows which step
            ' failed.
            Call Procedures.Trata_Erros(ex.Message & Constants.vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Generates any missing permission rows, then builds one query joining permissions, forms and
    ''' modules for the group and the selected tab's module. A Select Case on the tab caption then
    ''' fills that tab's own adapter, dataset, binding source, navigator and grid. The Empresas OLD
    ''' and Filiais OLD tabs replace the query with their own tables and copy master rows in when
    ''' the group has none.
    ''' </summary>
    Private Sub Pesquisar(Optional X_Nova_Pesquisa As Boolean = True)
        Try
            Dim X_Query As String

            ' This must run before the query is built and filled, so that forms added since the
            ' last search already have rows to show.
            Call Gerar_Dados_Permissoes()
            ' frm_Chamou is only filled when it is empty; a value that is already set is kept.
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            ' Loading_Inicia here and Loading_Fim near the end bracket the work. The Catch block
            ' does not call Loading_Fim.
            Call Procedures.Loading_Inicia(False)
            ' The INNER JOIN keeps only permission rows whose form exists in TBL_FORMULARIOS. The
            ' WHERE test on DS_MODULO drops rows whose form has no module, so the LEFT OUTER JOIN
            ' keeps no extra rows here. The tab caption is quoted with its apostrophes doubled, as
            ' in Gerar_Dados_Permissoes.
            X_Query = "SELECT dbo.TBL_USUARIOS_GRUPO_PERMISSOES.CD_GRUPO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.CD_FORMULARIO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.NR_DIAS_ALTERAR_DADOS," &
                      " dbo.TBL_FORMULARIOS.DS_FORMULARIO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_HABILITA_CAMPOS, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_ACESSO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_VISUALIZAR," &
                      " dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_EXCLUIR, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_ALTERAR, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_INCLUIR, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_OCULTA_PESQUISA," &
                      " dbo.TBL_USUARIOS_GRUPO_PERMISSOES.X_METODO, dbo.TBL_USUARIOS_GRUPO_PERMISSOES.CD_CAMPO," &
                      " dbo.TBL_FORMULARIOS_MODULOS.DS_MODULO" &
                      " FROM dbo.TBL_FORMULARIOS INNER JOIN" &
                      " dbo.TBL_USUARIOS_GRUPO_PERMISSOES ON dbo.TBL_FORMULARIOS.CD_FORMULARIO = dbo.TBL_USUARIOS_GRUPO_PERMISSOES.CD_FORMULARIO LEFT OUTER JOIN" &
                      " dbo.TBL_FORMULARIOS_MODULOS ON dbo.TBL_FORMULARIOS.CD_MODULO = dbo.TBL_FORMULARIOS_MODULOS.CD_MODULO" &
                      " WHERE dbo.TBL_USUARIOS_GRUPO_PERMISSOES.CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text &
                      " AND dbo.TBL_FORMULARIOS_MODULOS.DS_MODULO = '" & Replace(tab_Acessos.SelectedTab.Text, "'", "''") & "'"

            ' Captions must match these strings exactly. A tab whose caption has no case here gets
            ' no grid refresh, only the status and loading calls.
            Select Case tab_Acessos.SelectedTab.Text
                Case Is = "Ajuda"
                    ' The dataset is cleared before Fill so that repeated searches replace the
                    ' rows instead of appending to them. A new adapter is built each time from the
                    ' ADO connection's connection string, so it opens its own OleDb connection.
                    Ds_Ajuda.Clear()
                    Dt_Adapter_Ajuda = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Ajuda.Fill(Ds_Ajuda, 0)

                    Bs_Ajuda.DataSource = Ds_Ajuda
                    ' DataMember takes the name of the first table, which is the one Fill just
                    ' loaded, so the grid and navigator show those rows.
                    Bs_Ajuda.DataMember = Ds_Ajuda.Tables(0).TableName
                    nav_Bar_Ajuda.BindingSource = Bs_Ajuda
                    dgv_Acessos_Ajuda.DataSource = Bs_Ajuda

                    ' An empty result only shows a message. Focus moves to the grid only when rows
                    ' were found.
                    If dgv_Acessos_Ajuda.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Ajuda.Focus()
                    End If
                Case Is = "Faturamento"
                    ' Same steps as the Ajuda tab, using the Faturamento set of dataset, adapter,
                    ' binding source, navigator and grid.
                    Ds_Faturamento.Clear()
                    Dt_Adapter_Faturamento = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Faturamento.Fill(Ds_Faturamento, 0)

                    Bs_Faturamento.DataSource = Ds_Faturamento
                    Bs_Faturamento.DataMember = Ds_Faturamento.Tables(0).TableName
                    nav_Bar_Faturamento.BindingSource = Bs_Faturamento
                    dgv_Acessos_Faturamento.DataSource = Bs_Faturamento

                    If dgv_Acessos_Faturamento.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Faturamento.Focus()
                    End If
                Case Is = "Financeiro"
                    ' Same loading steps as the other module tabs. After them, this tab also reads
                    ' group-wide settings from TBL_USUARIOS_GRUPO.
                    Ds_Financeiro.Clear()
                    Dt_Adapter_Financeiro = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Financeiro.Fill(Ds_Financeiro, 0)

                    Bs_Financeiro.DataSource = Ds_Financeiro
                    Bs_Financeiro.DataMember = Ds_Financeiro.Tables(0).TableName
                    nav_Bar_Financeiro.BindingSource = Bs_Financeiro
                    dgv_Acessos_Financeiro.DataSource = Bs_Financeiro

                    If dgv_Acessos_Financeiro.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Financeiro.Focus()
                    End If

                    ' The looked-up flag is compared with True: a match selects the second combo
                    ' item (index 1), and any other value selects the first (index 0). The CR flag
                    ' below uses the same mapping.
                    If Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                              Me.Name,
                                              "X_PESQUISA_TITULOS_CP",
                                              "TBL_USUARIOS_GRUPO",
                                              "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text,
                                              "",
                                              "") = True Then
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCP.SelectedIndex = 0
                    End If

                    If Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                              Me.Name,
                                              "X_PESQUISA_TITULOS_CR",
                                              "TBL_USUARIOS_GRUPO",
                                              "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text,
                                              "",
                                              "") = True Then
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 1
                    Else
                        cmb_Pesquisa_TitulosCR.SelectedIndex = 0
                    End If

                    ' The four limit boxes receive the looked-up values as returned, with no
                    ' formatting or conversion, one lookup per field for the same group.
                    txt_VlMaximo_BaixaCP.Text = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                           Me.Name,
                                                                           "VL_MAXIMO_BAIXA_TITULOS_CP",
                                                                           "TBL_USUARIOS_GRUPO",
                                                                           "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text,
                                                                           "",
                                                                           "")

                    txt_VlMaximo_BaixaCR.Text = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                           Me.Name,
                                                                           "VL_MAXIMO_BAIXA_TITULOS_CR",
                                                                           "TBL_USUARIOS_GRUPO",
                                                                           "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text,
                                                                           "",
                                                                           "")

                    txt_PrMaximo_Desconto.Text = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                           Me.Name,
                                                                           "PR_MAXIMO_DESCONTO_FINANCEIRO",
                                                                           "TBL_USUARIOS_GRUPO",
                                                                           "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text,
                                                                           "",
                                                                           "")

                    txt_VlMaximo_Desconto.Text = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                           Me.Name,
                                                                           "VL_MAXIMO_DESCONTO_FINANCEIRO",
                                                                           "TBL_USUARIOS_GRUPO",
                                                                           "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text,
                                                                           "",
                                                                           "")
                Case Is = "Estoque"
                    ' Same steps as the Ajuda tab, using the Estoque set.
                    Ds_Estoque.Clear()
                    Dt_Adapter_Estoque = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Estoque.Fill(Ds_Estoque, 0)

                    Bs_Estoque.DataSource = Ds_Estoque
                    Bs_Estoque.DataMember = Ds_Estoque.Tables(0).TableName
                    nav_Bar_Estoque.BindingSource = Bs_Estoque
                    dgv_Acessos_Estoque.DataSource = Bs_Estoque

                    If dgv_Acessos_Estoque.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Estoque.Focus()
                    End If
                Case Is = "Compras"
                    ' Same steps as the Ajuda tab, using the Compras set.
                    Ds_Compras.Clear()
                    Dt_Adapter_Compras = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Compras.Fill(Ds_Compras, 0)

                    Bs_Compras.DataSource = Ds_Compras
                    Bs_Compras.DataMember = Ds_Compras.Tables(0).TableName
                    nav_Bar_Compras.BindingSource = Bs_Compras
                    dgv_Acessos_Compras.DataSource = Bs_Compras

                    If dgv_Acessos_Compras.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Compras.Focus()
                    End If
                Case Is = "Gerenciador Empresa"
                    ' The caption "Gerenciador Empresa" maps to the Gerenciador set of dataset,
                    ' adapter, binding source, navigator and grid.
                    Ds_Gerenciador.Clear()
                    Dt_Adapter_Gerenciador = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Gerenciador.Fill(Ds_Gerenciador, 0)

                    Bs_Gerenciador.DataSource = Ds_Gerenciador
                    Bs_Gerenciador.DataMember = Ds_Gerenciador.Tables(0).TableName
                    nav_Bar_Gerenciador.BindingSource = Bs_Gerenciador
                    dgv_Acessos_Gerenciador.DataSource = Bs_Gerenciador

                    If dgv_Acessos_Gerenciador.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Gerenciador.Focus()
                    End If
                Case Is = "Contabilidade"
                    ' Same steps as the Ajuda tab, using the Contabilidade set.
                    Ds_Contabilidade.Clear()
                    Dt_Adapter_Contabilidade = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Contabilidade.Fill(Ds_Contabilidade, 0)

                    Bs_Contabilidade.DataSource = Ds_Contabilidade
                    Bs_Contabilidade.DataMember = Ds_Contabilidade.Tables(0).TableName
                    nav_Bar_Contabilidade.BindingSource = Bs_Contabilidade
                    dgv_Acessos_Contabilidade.DataSource = Bs_Contabilidade

                    If dgv_Acessos_Contabilidade.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Contabilidade.Focus()
                    End If
                Case Is = "NF-e"
                    ' Same steps as the Ajuda tab, using the NFE set.
                    Ds_NFE.Clear()
                    Dt_Adapter_NFE = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_NFE.Fill(Ds_NFE, 0)

                    Bs_NFE.DataSource = Ds_NFE
                    Bs_NFE.DataMember = Ds_NFE.Tables(0).TableName
                    nav_Bar_NFE.BindingSource = Bs_NFE
                    dgv_Acessos_NFE.DataSource = Bs_NFE

                    If dgv_Acessos_NFE.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_NFE.Focus()
                    End If
                Case Is = "CT-e"
                    ' Same steps as the Ajuda tab, using the CTE set.
                    Ds_CTE.Clear()
                    Dt_Adapter_CTE = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_CTE.Fill(Ds_CTE, 0)

                    Bs_CTE.DataSource = Ds_CTE
                    Bs_CTE.DataMember = Ds_CTE.Tables(0).TableName
                    nav_Bar_CTE.BindingSource = Bs_CTE
                    dgv_Acessos_CTE.DataSource = Bs_CTE

                    If dgv_Acessos_CTE.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_CTE.Focus()
                    End If
                Case Is = "Administração"
                    ' The caption "Administração" must keep its accent to match; it fills the
                    ' Administracao set.
                    Ds_Administracao.Clear()
                    Dt_Adapter_Administracao = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Administracao.Fill(Ds_Administracao, 0)

                    Bs_Administracao.DataSource = Ds_Administracao
                    Bs_Administracao.DataMember = Ds_Administracao.Tables(0).TableName
                    nav_Bar_Administracao.BindingSource = Bs_Administracao
                    dgv_Acessos_Administracao.DataSource = Bs_Administracao

                    If dgv_Acessos_Administracao.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Administracao.Focus()
                    End If
                Case Is = "Arquivos"
                    ' The caption "Arquivos" fills the Exportacao set of dataset, adapter, binding
                    ' source, navigator and grid.
                    Ds_Exportacao.Clear()
                    Dt_Adapter_Exportacao = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Exportacao.Fill(Ds_Exportacao, 0)

                    Bs_Exportacao.DataSource = Ds_Exportacao
                    Bs_Exportacao.DataMember = Ds_Exportacao.Tables(0).TableName
                    nav_Bar_Exportacao.BindingSource = Bs_Exportacao
                    dgv_Acessos_Exportacao.DataSource = Bs_Exportacao

                    If dgv_Acessos_Exportacao.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Exportacao.Focus()
                    End If
                Case Is = "Empresas OLD"
                    ' The module join built above is discarded here. This tab lists the group's
                    ' rows in TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS instead.
                    X_Query = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS WHERE CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text
                    Ds_Empresas.Clear()
                    Dt_Adapter_Empresas = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Empresas.Fill(Ds_Empresas, 0)

                    Bs_Empresas.DataSource = Ds_Empresas
                    Bs_Empresas.DataMember = Ds_Empresas.Tables(0).TableName
                    nav_Bar_Empresas.BindingSource = Bs_Empresas
                    dgv_Empresas.DataSource = Bs_Empresas

                    If dgv_Empresas.RowCount = 0 Then
                        ' When the group has no company rows, every company is copied to it and,
                        ' when any were copied, the search runs again so the new rows are shown.
                        ' The repeated call also runs the permission row step again.
                        Dim X_Linhas As Object = Nothing
                        ' Execute writes the number of affected records into X_Linhas, which is
                        ' passed by reference. For example, if TBL_EMPRESAS has 3 rows, 3 are
                        ' inserted and the search repeats. On the repeat the grid holds 3 rows, so
                        ' no insert runs and the recursion stops.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS (CD_EMPRESA, DS_EMPRESA, CD_GRUPO)" &
                                        " SELECT CD_EMPRESA, DS_EMPRESA, " & frm_Usuarios_Grupo.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS", X_Linhas)
                        ' When TBL_EMPRESAS is empty, X_Linhas is 0 and there is no second search.
                        ' Unlike the module tabs, no message box is shown in that case.
                        If CInt(X_Linhas) > 0 Then Call Pesquisar()
                    Else
                        dgv_Empresas.Focus()
                    End If
                Case Is = "Filiais OLD"
                    ' Same pattern as Empresas OLD, using the group's branch rows in
                    ' TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS.
                    X_Query = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS WHERE CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text
                    Ds_Filiais.Clear()
                    Dt_Adapter_Filiais = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Filiais.Fill(Ds_Filiais, 0)

                    Bs_Filiais.DataSource = Ds_Filiais
                    Bs_Filiais.DataMember = Ds_Filiais.Tables(0).TableName
                    nav_Bar_Filial.BindingSource = Bs_Filiais
                    dgv_Filial.DataSource = Bs_Filiais

                    If dgv_Filial.RowCount = 0 Then
                        Dim X_Linhas As Object = Nothing
                        ' Copies every branch from TBL_EMPRESAS_FILIAIS to the group, with the
                        ' group code pasted as a literal column. The affected count decides
                        ' whether the search repeats, as in the company case.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS (CD_FILIAL, DS_FILIAL, CD_GRUPO)" &
                                        " SELECT CD_FILIAL, DS_FILIAL, " & frm_Usuarios_Grupo.lbl_Cod.Text & " FROM DBO.TBL_EMPRESAS_FILIAIS", X_Linhas)
                        ' The nested call runs the whole method again, including
                        ' Gerar_Dados_Permissoes, and sets the status to "Pronto." before this
                        ' outer call finishes its own closing steps.
                        If CInt(X_Linhas) > 0 Then Call Pesquisar()
                    Else
                        dgv_Filial.Focus()
                    End If
                Case Is = "Cereais"
                    ' The caption "Cereais" fills the Agricola set of dataset, adapter, binding
                    ' source, navigator and grid.
                    Ds_Agricola.Clear()
                    Dt_Adapter_Agricola = New System.Data.OleDb.OleDbDataAdapter(X_Query, ConexaoBd.CnBanco.ConnectionString)

                    ' Preenche o dataset com os dados retornados da consulta 
                    ' e armazena como o nome da tabela "0". 
                    Dt_Adapter_Agricola.Fill(Ds_Agricola, 0)

                    Bs_Agricola.DataSource = Ds_Agricola
                    Bs_Agricola.DataMember = Ds_Agricola.Tables(0).TableName
                    nav_Bar_Agricola.BindingSource = Bs_Agricola
                    dgv_Acessos_Agricola.DataSource = Bs_Agricola

                    If dgv_Acessos_Agricola.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Constants.vbCr & "Verifique seus Critérios de Pesquisa.",
                               vbOKOnly + vbInformation, My.Application.Info.Title)
                    Else
                        dgv_Acessos_Agricola.Focus()
                    End If
            End Select

            ' This is reached only when no exception occurred. After a nested search, it runs once
            ' for the inner call and again here for the outer one.
            Call Procedures.Loading_Fim(False)

            X_Query = String.Empty

            ' "Pronto." replaces the "Aguarde..." text only on success; after an error the earlier
            ' status text stays on screen.
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & Constants.vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
