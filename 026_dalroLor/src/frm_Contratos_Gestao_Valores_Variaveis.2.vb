' Form logic for registering variable service values of a management contract: it checks the
' user's permissions for this form, sets toolbar and field state for new, edit and view modes,
' lists the entity's values in a grid and prints them as a report. TbPermissoes is shared state;
' Get_Permissao_User_OLD opens it, and Controla_Botoes and Relatorio read its X_INCLUIR, X_ALTERAR
' and X_EXCLUIR flags, so it must hold a permission row before either runs. frm_Chamou_Local
' decides whether the form acts as a child of frm_Contratos_Gestao, which changes the header data,
' the editable fields and the contract filter on the grid. Vetor_Dados_Anterior and
' Vetor_Dados_Atual carry screen snapshots between a new or edit state and the following view
' state, so that changes can be recorded.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

#Region " Variaveis "

#End Region


#Region " Rotinas Genéricas "

    ''' <summary>
    ''' Opens TbPermissoes client-side on the row matching this form's Name and the logged user, and
    ''' marks the caption read-only only when insert, delete and edit are all False. The recordset
    ''' is left open for later reads. Renaming the form changes which permission row matches.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' TbPermissoes stays open after this call and is read again by Controla_Botoes and
            ' Relatorio.
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            ' Any single True flag keeps the normal caption; only all three False adds the
            ' read-only suffix.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Assigns icons by fixed position in the main form's shared image list: 0 to 9 for the
    ''' standard toolbar, 96 for history and 31 for copy. Reordering img_Menus swaps these icons,
    ''' and an index past the list's end throws, which leaves the later buttons without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            '-------------------------------------------------------------------------------------------------------
            Nav_Bar.ImageList = frm_Principal.img_Menus
            '-------------------------------------------------------------------------------------------------------
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Botoes de Comando "

    ''' <summary>
    ''' Comando selects the state: 1 for a new record, 3 for editing, 4 for viewing after a load or
    ''' save; other values change only the status text. The read-only test runs before the Select,
    ''' so a user with no permission never reaches any case.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' Habilita_Campo with 2 is paired with disabled save buttons and with 1 with
                ' enabled ones, locking or unlocking the form's fields.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 '  Comando para Novo Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Each array gets one element (Length 1), so the Length > 1 test in case 4
                        ' skips change logging for a record that has no earlier snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Call Formata_Campos()

                        ' Header data is copied only when another form opened this one;
                        ' Carrega_Dados_Cabecalho itself returns early when the search button is
                        ' visible.
                        If Trim(frm_Chamou_Local) <> "" Then
                            Carrega_Dados_Cabecalho()
                        End If

                        ' A hidden search button marks child mode, where the entity comes from the
                        ' caller and must stay fixed.
                        If Not btn_Pesquisar.Visible Then
                            txt_Entidade.Enabled = False
                            btn_Entidade.Enabled = False
                        End If

                        ' The materials value is editable only when the caller is exactly
                        ' frm_Contratos_Gestao; this comparison does not trim, unlike the test
                        ' above.
                        If frm_Chamou_Local <> "frm_Contratos_Gestao" Then
                            txt_VlMateriais.Enabled = False
                            Label7.Enabled = False
                        Else
                            txt_VlMateriais.Enabled = True
                            Label7.Enabled = True
                        End If

                        ' The launch date is taken from the server clock, not the workstation's.
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        frm_Principal.ErrorProvider.Clear()

                    ' Without edit permission this case changes nothing, so the buttons keep their
                    ' current state.
                    Case 3  '  Comando para Alterar Registro
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            If Not btn_Pesquisar.Visible Then
                                txt_Entidade.Enabled = False
                                btn_Entidade.Enabled = False
                            End If

                            If frm_Chamou_Local <> "frm_Contratos_Gestao" Then
                                txt_VlMateriais.Enabled = False
                                Label7.Enabled = False
                            Else
                                txt_VlMateriais.Enabled = True
                                Label7.Enabled = True
                            End If
                        End If

                    ' View state: fields are locked, and New and Edit follow the user's
                    ' permissions.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        '----------------
                        ' SERVE PARA ALTERAR OS VINCULOS COM O GCIUD
                        '----------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: after a new record the previous array has Length 1, so nothing
                        ' is logged; after editing a loaded record it holds the earlier screen,
                        ' and both snapshots are passed on for this table and code.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next edit.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        '----------------
                        ' SERVE PARA ALTERAR OS VINCULOS COM O GCIUD
                        '----------------

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Rotinas Particulares "

    ''' <summary>
    ''' Columns are found by name; a missing column throws, and the remaining lines, including
    ''' AutoGenerateColumns = False, are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("DT_INICIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_FIM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a WHERE clause from the entity, an optional period and the linked contract, then
    ''' binds the result to the grid and navigator. A non-numeric entity returns at once and leaves
    ''' the current grid as it is.
    ''' </summary>
    Private Sub Carrega_Grid_Valores_Variaveis()
        Try

            If Not IsNumeric(txt_Entidade.Text) Then
                Exit Sub
            End If

            Dim DsAux As New DataSet
            Dim BsAux As New BindingSource
            Dim Campo_Filtrado As String

            Campo_Filtrado = "(CD_ENTIDADE = " & txt_Entidade.Text & ")"

            If X_Filtrar_Dt_Login_Vl_Variavel_Contrato = True Then
                ' Start date comes from characters 1 to 10 of the main form's period text and end
                ' date from character 14 on; both must parse or the period filter is dropped. Only
                ' rows whose whole span lies inside the period are kept, and dates are sent as
                ' yyyy-MM-dd with CONVERT style 102 so the server reads them regardless of the
                ' workstation culture.
                If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                    Campo_Filtrado &= " AND (DT_INICIO >= CONVERT(DATETIME, '" & _
                                            Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & _
                                            "', 102) AND " & _
                                            "DT_FIM <= CONVERT(DATETIME, '" & _
                                            Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & _
                                            "', 102))"
                End If

            End If

            ' Rows linked to this contract and rows with no link (NULL) are both shown. From
            ' frm_Contratos_Gestao with an empty code no contract filter is added; otherwise Val
            ' of an empty txt_Contrato gives 0, giving "= 0 OR IS NULL".
            If Trim(frm_Chamou_Local) = "frm_Contratos_Gestao" Then
                If Trim(frm_Contratos_Gestao.txt_Codigo.Text) <> "" Then
                    Campo_Filtrado &= " AND (CD_CONTRATO_VINCULADO =  " & _
                    CLng(Val(frm_Contratos_Gestao.txt_Codigo.Text)) & " OR CD_CONTRATO_VINCULADO IS NULL)"
                End If
            Else
                Campo_Filtrado &= " AND (CD_CONTRATO_VINCULADO =  " & _
                CLng(Val(txt_Contrato.Text)) & " OR CD_CONTRATO_VINCULADO IS NULL)"
            End If

            Dim SQL As String = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " & _
                                "WHERE " & Campo_Filtrado & _
                                " ORDER BY DT_LANCAMENTO DESC"

            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(SQL, DsAux, "SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", 0)

            With BsAux
                .DataSource = DsAux
                .DataMember = DsAux.Tables("SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS").TableName
            End With

            ' Navigator and grid share one BindingSource, so moving in either keeps the same
            ' current row.
            Nav_Bar.BindingSource = BsAux

            dgv_Detalhamento.DataSource = BsAux

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Linha_Atual restores an earlier selection; row 0 is deselected first because
                ' binding selects it.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
                dgv_Detalhamento.Focus()
            End If

            Call Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the entity, its name and the period from the open frm_Contratos_Gestao form. It
    ''' applies only in child mode, when the search button is hidden.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            If btn_Pesquisar.Visible Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            txt_Entidade.Text = frm_Contratos_Gestao.txt_Entidade.Text

            lbl_Entidade.Text = frm_Contratos_Gestao.lbl_Entidade.Text

            txt_DtInicial.Text = frm_Contratos_Gestao.txt_DtInicial.Text

            txt_DtFinal.Text = frm_Contratos_Gestao.txt_DtFinal.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Procedimentos Particulares "

    ''' <summary>
    ''' Makes sure the record is saved before printing: an unsaved record is saved and printing
    ''' stops if it still has no code; a saved record in edit mode asks before saving. Comando 0
    ''' prints the current record, 1 every grid row, 2 only selected rows.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Ds_Formula_Relatorio is the shared selection formula the report routine reads, so it
            ' is reset before each build.
            Ds_Formula_Relatorio = ""

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Select Case Comando

                Case 0 ' Comando para Imprimir Item Atual

                    Ds_Formula_Relatorio = "{SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_VALOR_VARIAVEL} = " & lbl_Cod.Text

                Case 1 ' Comando para Imprimir Todos os Itens

                    For I As Long = 0 To dgv_Detalhamento.RowCount - 1
                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & "{SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_VALOR_VARIAVEL} = " & dgv_Detalhamento.Rows(I).Cells("CD_VALOR_VARIAVEL").Value & " OR "
                    Next
                    ' Removes the trailing " OR " (4 characters); with codes 5 and 9 the string
                    ' ends "= 9 OR " and becomes "... = 5 OR ... = 9".
                    Ds_Formula_Relatorio = Mid(Ds_Formula_Relatorio, 1, Len(Ds_Formula_Relatorio) - 4)

                Case 2 ' Comando para Imprimir Itens Selecionadas

                    For I As Long = 0 To dgv_Detalhamento.RowCount - 1
                        If dgv_Detalhamento.Rows(I).Selected Then
                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & "{SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_VALOR_VARIAVEL} = " & dgv_Detalhamento.Rows(I).Cells("CD_VALOR_VARIAVEL").Value & " OR "
                        End If
                    Next

                    ' The trim runs only if some row was selected, so an empty selection leaves an
                    ' empty formula.
                    If Trim(Ds_Formula_Relatorio) <> "" Then
                        Ds_Formula_Relatorio = Mid(Ds_Formula_Relatorio, 1, Len(Ds_Formula_Relatorio) - 4)
                    End If

            End Select


            Call Centra_Relatorio("rel_Contrato_Valores_Variaveis.lay",
                        "RELAÇÃO DE SERVIÇOS VARIÁVEIS.",
                        "Relatório de Serviços Variáveis Cadastradas",
                        Nothing,
                        "",
                        0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Procedimentos Genéricos "
    ''' <summary>
    ''' Does nothing unless Edit is enabled, then enters edit state. A converted value that
    ''' ToDecimal reads as 0 starts the currency conversion; any other value goes through
    ''' ControlarUsoCampoValorConvertido instead.
    ''' </summary>
    Private Sub Alterar()
        Try

            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)

            If txt_Entidade.Enabled Then
                txt_Entidade.Focus()
            End If

            If ToDecimal(txtValorConvertido.Text, 0) = 0 Then
                RealizarProcessoConversaoMoeda()
            Else
                ControlarUsoCampoValorConvertido()
            End If

            validaDigitacao = False
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded through Localizar via Codigo_Pesquisado, dropping the edits; an
    ''' unsaved one is cleared by Type_Cast and put back into the new-record state.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
