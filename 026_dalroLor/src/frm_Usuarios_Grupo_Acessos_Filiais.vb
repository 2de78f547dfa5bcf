' Manages a user group's access settings. It fills four grids with the group's stock natures,
' checking accounts, companies and branches, and it normalises the discount and settlement limit
' fields. It also creates any missing form permissions for the module on the selected tab. Every
' query filters by the group code read with Val from frm_Usuarios_Grupo.lbl_Cod, so that form must
' hold the chosen group before these methods run. Each grid loader builds SQL, passes it with a
' new DataSet to Set_Data_Pesquisa, then binds the named table through a BindingSource to a grid
' and a navigator. Progress goes to the status bar of frm_Principal or to st_Pesquisa, and each
' method sends its exceptions to Trata_Erros with its own name.
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "Funções e Subrotinas"

    ''' <summary>
    ''' Assigns button icons by fixed positions in the shared image list of frm_Principal. An index
    ''' beyond the list size throws inside the Try, so the Catch reports it and the buttons after
    ''' that line keep no icon.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            ' Carrega as Imagens dos Botões
            nav_Bar_Faturamento.ImageList = frm_Principal.img_Menus
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(67)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(66)
            btn_Acesso.Image = frm_Principal.img_Menus.Images(63)
            btn_Visualizar.Image = frm_Principal.img_Menus.Images(68)
            btn_Incluir.Image = frm_Principal.img_Menus.Images(64)
            btn_Alterar.Image = frm_Principal.img_Menus.Images(65)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(62)
            btn_Localizar_Texto.Image = frm_Principal.img_Menus.Images(106)

            btn_Habilita_Campos.Image = frm_Principal.img_Menus.Images(123)
            btn_Oculta_Pesquisa.Image = frm_Principal.img_Menus.Images(124)
            btn_Metodo.Image = frm_Principal.img_Menus.Images(125)

        Catch ex As Exception
            ' The method name is taken by reflection, so the error report always names the method
            ' that failed without a hard-coded string.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any text that IsNumeric rejects, including an empty box, becomes 0 before the four limit
    ''' boxes are rewritten with the Standard named format.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the work continues.
            Application.DoEvents()

            ' Formata os Campos Numericos
            If IsNumeric(txt_PrMaximo_Desconto.Text) = False Then txt_PrMaximo_Desconto.Text = 0
            If IsNumeric(txt_VlMaximo_Desconto.Text) = False Then txt_VlMaximo_Desconto.Text = 0
            If IsNumeric(txt_VlMaximo_BaixaCR.Text) = False Then txt_VlMaximo_BaixaCR.Text = 0
            If IsNumeric(txt_VlMaximo_BaixaCP.Text) = False Then txt_VlMaximo_BaixaCP.Text = 0
            ' Because the checks above run first, Format only receives numeric text here; for
            ' example, an input of abc becomes 0 before it is formatted.
            txt_PrMaximo_Desconto.Text = Format(txt_PrMaximo_Desconto.Text, "Standard")
            txt_VlMaximo_Desconto.Text = Format(txt_VlMaximo_Desconto.Text, "Standard")
            txt_VlMaximo_BaixaCR.Text = Format(txt_VlMaximo_BaixaCR.Text, "Standard")
            txt_VlMaximo_BaixaCP.Text = Format(txt_VlMaximo_BaixaCP.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the stock natures linked to the group into dgv_Natureza_Estoque, returning a constant
    ''' Remover column, X_EXCLUIR, beside the stored columns. When txt_CME holds no number, its
    ''' description label is cleared first.
    ''' </summary>
    Private Sub Carrega_Grid_Natureza_Estoque()

        Try
            If IsNumeric(txt_CME.Text) = False Then
                lbl_CME.Text = ""
            End If

            Dim _DataSet As New DataSet
            Dim _BindingSource As New BindingSource
            ' The group code is concatenated after Val, so empty or non-numeric label text yields
            ' 0 and the query asks for group 0. For example, a label of 12 gives WHERE (CD_GRUPO =
            ' 12).
            Dim _SQL As String = "SELECT CD_GRUPO, CD_CME, DS_CME, 'Remover' AS X_EXCLUIR" _
            & " FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE" _
            & " WHERE (CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & ")" _
            & " ORDER BY CD_CME"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' The table name passed here must match the one read back below, because Tables(name)
            ' returns Nothing for an unknown name and reading TableName would then throw into the
            ' Catch.
            Call Set_Data_Pesquisa(_SQL, _DataSet, "TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE", 0)

            _BindingSource.DataSource = _DataSet
            _BindingSource.DataMember = _DataSet.Tables("TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE").TableName
            nav_Bar_Natureza_Estoque.BindingSource = _BindingSource
            ' The navigator and the grid share one BindingSource, so moving the position in either
            ' one moves the other.
            dgv_Natureza_Estoque.DataSource = _BindingSource

            If dgv_Natureza_Estoque.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' After binding, the first row is deselected so that no row starts highlighted.
                dgv_Natureza_Estoque.Rows(0).Selected = False
            End If

            ' Loading_Fim runs here on success. On an exception Trata_Erros ends the loading.
            Call Loading_Fim(False)

            Dim _Cod_Grupo As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the group's checking accounts into dgv_Conta_Corrente, following the same query,
    ''' binding and empty-result steps as the stock nature loader.
    ''' </summary>
    Private Sub Carrega_Grid_Conta_Corrente()

        Try
            If IsNumeric(txt_Conta_Corrente.Text) = False Then
                lbl_Conta_Corrente.Text = ""
            End If

            Dim _DataSet As New DataSet
            Dim _BindingSource As New BindingSource
            Dim _SQL As String = "SELECT CD_GRUPO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, 'Remover' AS X_EXCLUIR" _
            & " FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE" _
            & " WHERE (CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & ")" _
            & " ORDER BY CD_CONTA_CORRENTE"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(_SQL, _DataSet, "TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", 0)

            _BindingSource.DataSource = _DataSet
            _BindingSource.DataMember = _DataSet.Tables("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE").TableName
            nav_Bar_Natureza_Estoque.BindingSource = _BindingSource
            dgv_Conta_Corrente.DataSource = _BindingSource

            If dgv_Conta_Corrente.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Conta_Corrente.Rows(0).Selected = False
            End If

            Call Loading_Fim(False)

            Dim _Cod_Grupo As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the companies linked to the group into dgv_Empresas and nav_Bar_Empresas. When
    ''' txt_Empresa is not numeric, lbl_Empresa is cleared first.
    ''' </summary>
    Private Sub Carrega_Grid_Empresa()

        Try
            If IsNumeric(txt_Empresa.Text) = False Then
                lbl_Empresa.Text = ""
            End If

            Dim _DataSet As New DataSet
            Dim _BindingSource As New BindingSource

            Dim _SQL As String = "SELECT CD_GRUPO, CD_EMPRESA, DS_EMPRESA, 'Remover' AS X_EXCLUIR" _
                & " FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS" _
                & " WHERE (CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & ")" _
                & " ORDER BY CD_EMPRESA"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(_SQL, _DataSet, "TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS", 0)

            _BindingSource.DataSource = _DataSet
            _BindingSource.DataMember = _DataSet.Tables("TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS").TableName
            nav_Bar_Empresas.BindingSource = _BindingSource
            dgv_Empresas.DataSource = _BindingSource

            If dgv_Empresas.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Empresas.Rows(0).Selected = False
            End If

            Call Loading_Fim(False)

            Dim _Cod_Grupo As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the group's branches, ordered by branch code, into dgv_Filial and nav_Bar_Filial,
    ''' using the same steps as the company loader.
    ''' </summary>
    Private Sub Carrega_Grid_Filial()

        Try
            If IsNumeric(txt_Filial.Text) = False Then
                lbl_Filial.Text = ""
            End If

            Dim _DataSet As New DataSet
            Dim _BindingSource As New BindingSource
            Dim _SQL As String = "SELECT CD_GRUPO, CD_FILIAL, DS_FILIAL, 'Remover' AS X_EXCLUIR" _
            & " FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS" _
            & " WHERE (CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & ")" _
            & " ORDER BY CD_FILIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(_SQL, _DataSet, "TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS", 0)

            _BindingSource.DataSource = _DataSet
            _BindingSource.DataMember = _DataSet.Tables("TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS").TableName
            nav_Bar_Filial.BindingSource = _BindingSource
            dgv_Filial.DataSource = _BindingSource

            If dgv_Filial.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Filial.Rows(0).Selected = False
            End If

            Call Loading_Fim(False)

            Dim _Cod_Grupo As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the selected tab's caption with fixed module names and returns early when that
    ''' module's access grid has no rows. st_Pesquisa shows Pronto only when the grid has rows or
    ''' when the caption matches no case. For example, on the Estoque tab with an empty
    ''' dgv_Acessos_Estoque, the status text is left unchanged.
    ''' </summary>
    Private Sub Get_Campo_Pesquisa_Grid()

        Try

            Dim _Modulo As String = tab_Acessos.SelectedTab.Text

            ' The cases compare the exact caption text, so a renamed tab, even one that differs
            ' only by an accent, falls through to the Pronto line.
            Select Case _Modulo
                Case "Ajuda"
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then
                        Exit Sub
                    End If
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then
                        Exit Sub
                    End If
                ' The Cereais caption is checked against dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then
                        Exit Sub
                    End If
            End Select

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a permission row for each form of the current tab's module that the group lacks for the
    ''' company and branch typed in txt_Empresa_Permissao and txt_Filial_Permissao. It resolves the
    ''' module code from the tab caption, checks that at least one branch exists, selects the
    ''' missing forms, and appends them through an updatable recordset.
    ''' </summary>
    Private Sub Gerar_Dados_Permissoes()
        Try
            st_Pesquisa.Text = "Aguarde... Pesquisando Módulo [" & tab_Acessos.SelectedTab.Text & "]."
            Application.DoEvents()

            ' Single quotes in the caption are doubled so the SQL literal stays valid. If the
            ' lookup returns anything IsNumeric rejects, the whole generation is skipped without a
            ' message.
            Dim _Modulo_NP As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MODULO", "TBL_FORMULARIOS_MODULOS", "DS_MODULO = '" & Replace(tab_Acessos.SelectedTab.Text, "'", "''") & "'", String.Empty, String.Empty)

            If IsNumeric(_Modulo_NP) = True Then

                ' All three recordsets use the shared CnBanco connection with client-side cursors,
                ' under which ADO reports a real RecordCount rather than -1 for the checks below.
                Dim _TBL_FORMULARIOS As New ADODB.Recordset
                _TBL_FORMULARIOS.ActiveConnection = CnBanco
                _TBL_FORMULARIOS.CursorLocation = CursorLocationEnum.adUseClient
                Dim _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS As New ADODB.Recordset
                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.ActiveConnection = CnBanco
                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CursorLocation = CursorLocationEnum.adUseClient
                Dim _TBL_EMPRESAS_FILIAIS As New ADODB.Recordset
                _TBL_EMPRESAS_FILIAIS.ActiveConnection = CnBanco
                _TBL_EMPRESAS_FILIAIS.CursorLocation = CursorLocationEnum.adUseClient

                Dim _SQL As String = ""
                ' The inner Try has no Catch: its Finally closes the recordsets, and any exception
                ' then carries on to the outer Catch.
                Try
                ' Only branches with a code above 0 are counted.
                _SQL = "SELECT CD_FILIAL, CD_EMPRESA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL > 0"
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _TBL_EMPRESAS_FILIAIS, _SQL)

                _SQL = String.Empty
                ' With no branches, nothing is generated.
                If _TBL_EMPRESAS_FILIAIS.RecordCount > 0 Then
                    ' The branch count only decides whether the work runs; the branch rows
                    ' themselves are not used to build the inserts.
                    If _TBL_FORMULARIOS.State = ObjectStateEnum.adStateOpen Then _TBL_FORMULARIOS.Close()
                    ' The company and branch pair in this subquery comes from the permission
                    ' text boxes, the same pair written by the inserts below.
                    _SQL = "SELECT CD_FORMULARIO FROM DBO.TBL_FORMULARIOS WHERE CD_MODULO = " & _Modulo_NP _
                        & " AND CD_FORMULARIO NOT IN(SELECT CD_FORMULARIO FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS" _
                        & " WHERE CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) _
                        & " AND (CD_EMPRESA = " & Val(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Val(txt_Filial_Permissao.Text) & "))"
                    ' For example, take module 3 with forms 10, 11 and 12, where form 11 is
                    ' already granted to group 5 for company 1 and branch 2. In that case this
                    ' query returns forms 10 and 12.
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _TBL_FORMULARIOS, _SQL)

                    _SQL = String.Empty
                    ' When every form of the module already has a row, the permissions table is
                    ' never opened for writing.
                    If _TBL_FORMULARIOS.RecordCount > 0 Then
                        With _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS
                            If .State = ObjectStateEnum.adStateOpen Then .Close()
                            ' Filtering on CD_GRUPO = 0 gives a dynamic, pessimistically locked
                            ' recordset on the permissions table, used here only as a target for
                            ' AddNew. No connection is passed to Open because ActiveConnection was
                            ' set above.
                            _SQL = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS WHERE CD_GRUPO = 0"
                            .Open(_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            _SQL = String.Empty
                            Do While _TBL_FORMULARIOS.EOF = False

                                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.AddNew()
                                ' These fields take the raw text, not the Val result used in the
                                ' NOT IN filter, and ADO converts it to the column types. Text
                                ' that cannot be converted raises an error on assignment.
                                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.Fields("CD_GRUPO").Value = frm_Usuarios_Grupo.lbl_Cod.Text
                                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.Fields("CD_FORMULARIO").Value = _TBL_FORMULARIOS.Fields("CD_FORMULARIO").Value
                                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.Fields("CD_EMPRESA").Value = txt_Empresa_Permissao.Text
                                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.Fields("CD_FILIAL").Value = txt_Filial_Permissao.Text
                                ' Update runs once per row, so a failure partway keeps the rows
                                ' already written. The Close calls below still run before the
                                ' Catch.
                                _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.Update()
                                ' MoveNext after each Update moves to the next missing form, and
                                ' the loop ends at EOF.
                                _TBL_FORMULARIOS.MoveNext()
                            Loop

                        End With
                    End If
                End If

                Finally
                If _TBL_FORMULARIOS.State = ObjectStateEnum.adStateOpen Then _TBL_FORMULARIOS.Close()
                _TBL_FORMULARIOS = Nothing

                ' A pending AddNew left by a failed assignment or Update is cancelled first,
                ' because ADO raises an error when a recordset is closed with an edit in progress.
                If _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.State = ObjectStateEnum.adStateOpen AndAlso _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.EditMode <> EditModeEnum.adEditNone Then _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.CancelUpdate()
                If _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.State = ObjectStateEnum.adStateOpen Then _TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS.Close()
                _TBL_FORMULARIOS = Nothing

                ' Every Close is guarded by State, so recordsets that were never opened, such as
                ' the forms recordset when no branch exists, are skipped.
                If _TBL_EMPRESAS_FILIAIS.State = ObjectStateEnum.adStateOpen Then _TBL_EMPRESAS_FILIAIS.Close()
                _TBL_EMPRESAS_FILIAIS = Nothing
                End Try
            End If
        Catch ex As Exception
            ' Errors from the ADO calls reach this handler only after the Finally block has run,
            ' so cleanup always happens before the report.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
