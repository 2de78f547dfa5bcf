' Maintains the list of CFOP codes attached to one document type, shown in a grid and edited one
' row at a time through ADODB recordsets. The document type comes from the open
' frm_Tipo_Documentos form. The grid is reloaded from the SEL_TIPO_DOCUMENTOS_CFOP view filtered
' by that type, and double-clicking a row loads it into the edit fields through Localizar. The
' standard toolbar buttons only send the configured shortcut keys, and the form's KeyDown handler
' dispatches them to Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio and Close, so clicks and
' keys share one path. Controla_Botoes sets fields and buttons from the permission recordset
' loaded at Load, and after a save, cancel or lookup it compares screen snapshots to record
' changes. Items are numbered per document type in CD_ITEM, and deleting one renumbers the rest
' from 1.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Public Class frm_Tipo_Documentos_CFOP

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Working recordset for the row being edited. Localizar opens it on the view by CD_ID, and
    ''' Gravar reopens it on the table for new rows. Its State (0 closed, 1 open) decides which path
    ''' Gravar takes, so Novo(2) closes it to force a fresh open.
    ''' </summary>
    Dim TbCFOP_Tipo_Documento_Dependentes As Recordset = New Recordset
    Dim TbCFOP_Tipo_Documento As Recordset = New Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario at Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive
    ''' Controla_Botoes, Relatorio and FormClosing, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked row; Excluir steps it back by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Keeps the global frm_Nome value seen at Load, because the history and CFOP search actions
    ''' later overwrite frm_Nome with Me.Name.
    ''' </summary>
    Dim frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots built by Carrega_Vetor_Dados_Tela. A one-element array, the ReDim(0) state,
    ''' means there is no earlier snapshot, so Controla_Botoes(4) records no change.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' CLng forces the text to a whole number before it goes into a SQL filter, so "0012" becomes
    ''' "12". Empty or non-numeric text raises an error, which the caller's Catch reports.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Texto As String) As String
        Return CLng(Texto).ToString()
    End Function

    ''' <summary>
    ''' Loads the permission row for this form name and the current user, and appends a read-only
    ''' marker to the title when all three flags are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor location, which gives an accurate RecordCount
                ' and a local copy of the rows.
                .CursorLocation = 3
            End With
            Dim Sql_Servidor As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql_Servidor)

            Sql_Servidor = String.Empty

            ' If the query returned no row, reading Fields raises an error and the Catch reports
            ' it instead.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Exibindo Apenas o Relatório
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Uses fixed positions in the main form's shared image list, so these indexes must follow that
    ''' list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 starts editing and 4 returns to browse mode after a save,
    ''' cancel, delete or lookup; any other value only updates the status text. Users with all three
    ''' flags False always get disabled fields, whatever Comando is. Habilita_Campo is called with 1
    ''' where editing is allowed and 2 where it is not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 '*************************** NOVO ***************************
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' In new mode Excluir is enabled so it can abandon the unsaved record:
                            ' with no numeric ID, Excluir only asks "Cancelar Cadastro?".
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots are reset to one element so the next Controla_Botoes(4)
                        ' sees Length 1 and logs nothing for a record that had no earlier state.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_CFOP.Enabled = True Then
                            txt_CFOP.Focus()
                        End If
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR this case changes nothing. Alterar only gets here when
                    ' btn_Editar is enabled, and Case 4 enables btn_Editar only with X_ALTERAR.
                    Case 3 '*************************** EDITAR ***************************
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 '*************************** SLAVAR / EXCLUIR / CANCELAR / LOCALIZAR ***************************
                        Habilita_Campo(2, Me)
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
                        ' Change tracking works like this. After Novo the baseline has one
                        ' element, so the first Localizar of a row only stores a snapshot. A later
                        ' save calls Localizar again, which compares the new snapshot with that
                        ' baseline and writes the difference under lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_DOCUMENTOS_CFOP", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing. A new record goes through Gravar, and the
    ''' report is dropped if there is still no ID, as when validation failed. A record being edited
    ''' (btn_Editar disabled) prompts to save. The filter uses the document type, so the report
    ''' lists every item of that type, not only the current row.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' For document type "7" the filter becomes {SEL_TIPO_DOCUMENTOS_CFOP.CD_TIPODOCUMENTO}
            ' = 7.
            Ds_Formula_Relatorio = "{SEL_TIPO_DOCUMENTOS_CFOP.CD_TIPODOCUMENTO} = " & Codigo_Numerico(ed_Tipo_Documento.Text)
            Call Centra_Relatorio("rel_Tipo_Documento_CFOP.lay", "DADOS DOS CFOP TIPO DE DOCUMENTOS.", "Relatório de CFOP Tipo de Documentos", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The guard stops the Editar shortcut key from entering edit mode when the button is
            ' disabled by permissions or state.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_CFOP.Enabled = True Then
                txt_CFOP.Focus()
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, the row is reloaded from the database, dropping unsaved edits. For an
    ''' unsaved one, the fields are cleared and the form returns to new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current saved item, or abandons an unsaved one after confirmation.
    ''' vbDefaultButton2 makes No the default answer. Both paths then reload the grid and return to
    ''' new mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Dependente : " & txt_CFOP.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' The row is identified by document type plus item number taken from the edit
                ' fields, not by CD_ID.
                Deleta_Dados("TBL_TIPO_DOCUMENTOS_CFOP", "(CD_TIPODOCUMENTO = " & Codigo_Numerico(ed_Tipo_Documento.Text) & ") AND (CD_ITEM = " & Codigo_Numerico(ed_Item.Text) & ")")
                Linha_Atual = Linha_Atual - 1
                ' Closes the gap left in item numbers: items 1, 2, 3 with 2 deleted become 1, 3
                ' and are renumbered to 1, 2.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            Carrega_Totais_Itens()

            ' Novo(2) closes the working recordset, so the next Gravar opens it empty and uses
            ' AddNew.
            Novo(2)
            If txt_CFOP.Enabled = True Then
                txt_CFOP.Focus()
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, writes the row through TbCFOP_Tipo_Documento_Dependentes, then reloads it with
    ''' Localizar so the screen shows the stored values and the change log is updated.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moving focus off the current field lets its Validating handler run, such as the CFOP
            ' lookup, and the DoEvents calls below let the key be processed before ErrorProvider
            ' is checked.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_CFOP.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Verifica_ErrorProvider also catches errors left by Validating handlers, not only the
            ' check just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Dim Sql_Servidor As String = ""

            ' When the recordset is closed, or the record is new, it is opened on the table with
            ' the CD_ID = 0 filter so AddNew has the table's columns. When the record exists and
            ' the recordset is open, it stays on the view row loaded by Localizar and that row is
            ' updated in place.
            With TbCFOP_Tipo_Documento_Dependentes
                If .State = 0 Then
                    Sql_Servidor = "SELECT * FROM DBO.TBL_TIPO_DOCUMENTOS_CFOP WHERE (CD_ID = 0)"
                    ' No connection is passed, so this relies on the ActiveConnection set in Load.
                    ' The -1 leaves the command type unspecified.
                    .Open(Sql_Servidor, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                    Sql_Servidor = String.Empty
                ElseIf IsNumeric(lbl_ID.Text) = False Then
                    .Close()
                    Sql_Servidor = "SELECT * FROM DBO.TBL_TIPO_DOCUMENTOS_CFOP WHERE (CD_ID = 0)"
                    .Open(Sql_Servidor, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                    Sql_Servidor = String.Empty
                End If
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The item number comes from Busca_MaxItem over CD_ITEM, restricted to this
                    ' document type, so numbering is kept per type.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_TIPO_DOCUMENTOS_CFOP", "CD_TIPODOCUMENTO = " & Codigo_Numerico(ed_Tipo_Documento.Text))
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_TIPODOCUMENTO").Value = ed_Tipo_Documento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_CFOP").Value = txt_CFOP.Text
                ' The timestamp comes from the database server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_ID.Text) = False Then
                ' The new row's CD_ID is read back from the recordset after Update and used to
                ' reload the record.
                lbl_ID.Text = TbCFOP_Tipo_Documento_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            End If
            ' When the global option is set, the Novo shortcut is sent right after saving so
            ' another item can be entered at once.
            If Variaveis.X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Pending field changes are discarded only when the recordset is open and on a record,
            ' so it is not left in edit mode after a failed write.
            If TbCFOP_Tipo_Documento_Dependentes.State = 1 AndAlso Not TbCFOP_Tipo_Documento_Dependentes.BOF AndAlso Not TbCFOP_Tipo_Documento_Dependentes.EOF Then TbCFOP_Tipo_Documento_Dependentes.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose ID is in the global Codigo_Pesquisado. Zero means nothing was
    ''' requested. It then refreshes the header and grid and switches buttons to browse mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Dim Sql_Servidor As String

            Loading_Inicia(False)

            With TbCFOP_Tipo_Documento_Dependentes

                If .State = 1 Then
                    .Close()
                End If

                Sql_Servidor = "SELECT * FROM DBO.SEL_TIPO_DOCUMENTOS_CFOP WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(Sql_Servidor, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                ' Resetting to 0 keeps a later call from reloading the same record by accident.
                Codigo_Pesquisado = 0
                Sql_Servidor = String.Empty
                ' The IsNumeric, IsDate and IsDBNull checks leave a field as Type_Cast cleared it
                ' when its column is null.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_CFOP").Value) Then txt_CFOP.Text = .Fields("CD_CFOP").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                ' The description label is built only when the nature text is present; it has the
                ' form nature - within - outside.
                If Not IsDBNull(.Fields("DS_NATUREZA_RESUMIDA").Value) Then lbl_CFOP.Text = .Fields("DS_NATUREZA_RESUMIDA").Value & " - " & .Fields("DS_CFOP_DENTRO").Value & " - " & .Fields("DS_CFOP_FORA").Value
            End With
            ' Storing the active control's text lets txt_CFOP_Validating see an unchanged value
            ' and skip a new lookup. If txt_CFOP is active holding 12, Validating compares 12 with
            ' 12 and exits.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If
            Call Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it respects btn_Novo and offers to save when a record is being
    ''' entered or edited. Comando 2 comes after deletions and closes the working recordset. Both
    ''' then clear the screen and enter new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' Two statements share this line: the status is reset and the method exits.
                If btn_Novo.Enabled = False Then st_Status.Text = "Pronto." : Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbCFOP_Tipo_Documento_Dependentes.State = 1 Then
                    TbCFOP_Tipo_Documento_Dependentes.Close()
                End If
            End If

            Type_Cast(Me)
            Formata_Campos()

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the document type code and description from the open frm_Tipo_Documentos. The grid
    ''' query, the report filter, deletes and saves all apply Codigo_Numerico to ed_Tipo_Documento,
    ''' so it must hold a number by then.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Tipo_Documento.Text = frm_Tipo_Documentos.lbl_Cod.Text
            lab_Tipo_Documento.Text = frm_Tipo_Documentos.txt_TipoDoc.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current document type, then formats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Currently only updates the status text. Callers use it as the formatting step after loading
    ''' or clearing.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid through a BindingSource to the DataSet table filled by Set_Data_Pesquisa,
    ''' then highlights the row for the current item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DataSet As DataSet = New DataSet
            Dim bind As BindingSource = New BindingSource
            Dim SQL As String
            SQL = "SELECT * FROM DBO.SEL_TIPO_DOCUMENTOS_CFOP WHERE (CD_TIPODOCUMENTO = " & Codigo_Numerico(ed_Tipo_Documento.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(SQL, DataSet, "SEL_TIPO_DOCUMENTOS_CFOP", 0)
            bind.DataSource = DataSet
            bind.DataMember = DataSet.Tables("SEL_TIPO_DOCUMENTOS_CFOP").TableName
            dgv_Detalhamento.DataSource = bind

            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    ' The text is compared numerically with the row count. With items 1 to 3,
                    ' ed_Item "5" selects the last row (index 2) and "2" selects index 1. This
                    ' relies on item numbers running from 1 in CD_ITEM order, which Atualiza_Item
                    ' maintains.
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If
            ' Pairs with the Loading_Inicia call above.
            Loading_Fim(False)
            Dim Sql_Servidor As String = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the document type's items as 1, 2, 3 in their current CD_ITEM order. Each UPDATE
    ''' matches the old item number read from the client-side copy, so the updates do not disturb
    ''' the loop. With items 1, 3, 4 the updates set 1 to 1, 3 to 2 and 4 to 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAux As Recordset = New Recordset
            Dim Sql_Servidor As String
            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                Sql_Servidor = "SELECT * FROM DBO.TBL_TIPO_DOCUMENTOS_CFOP WHERE (CD_TIPODOCUMENTO = " & Codigo_Numerico(ed_Tipo_Documento.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Sql_Servidor)
                Sql_Servidor = String.Empty
                Dim Contador As Integer
                If .RecordCount > 0 Then
                    Contador = 1
                    .MoveFirst()
                    Do While .EOF = False
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_TIPO_DOCUMENTOS_CFOP SET CD_ITEM = " & Contador & " WHERE (CD_TIPODOCUMENTO = " & Codigo_Numerico(ed_Tipo_Documento.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Contador = Contador + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbAux = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in Load before the first bind, so the named columns must already be defined on the
    ''' grid. Turning off AutoGenerateColumns keeps later rebinds from adding a column for every
    ''' view field.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_CFOP_DENTRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_CFOP_FORA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset that is still open (State 1) and releases it before Libera_Form
    ''' handles the form itself.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_CFOP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbCFOP_Tipo_Documento_Dependentes.State = 1 Then
                TbCFOP_Tipo_Documento_Dependentes.Close()
            End If
            TbCFOP_Tipo_Documento_Dependentes = Nothing
            If TbCFOP_Tipo_Documento.State = 1 Then
                TbCFOP_Tipo_Documento.Close()
            End If
            TbCFOP_Tipo_Documento = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured function keys to the form's actions; the toolbar buttons arrive here
    ''' too, through SendKeys. Combinations with Shift are ignored.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_CFOP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_CFOP.Enabled = True Then
                    txt_CFOP.Focus()
                End If
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_CFOP.Enabled = True Then
                    txt_CFOP.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TIPO_DOCUMENTOS_CFOP", "SEL_TIPO_DOCUMENTOS_CFOP")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_CFOP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from the registration flow with an ID set, the record is loaded at once.
    ''' Otherwise the window is maximized.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_CFOP_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    End If
                Case Else
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Permissions come first because Novo(0) reaches Controla_Botoes, which reads
    ''' them. The connections are set before any recordset opens. The header is loaded before the
    ''' grid because the grid filters on ed_Tipo_Documento.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_CFOP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            frm_Detalhamento = frm_Nome
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            TbCFOP_Tipo_Documento_Dependentes.ActiveConnection = ConexaoBd.CnBanco
            TbCFOP_Tipo_Documento_Dependentes.CursorLocation = 3
            TbCFOP_Tipo_Documento.ActiveConnection = ConexaoBd.CnBanco
            TbCFOP_Tipo_Documento.CursorLocation = 3
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with change permission are asked about unsaved data; btn_Editar being disabled
    ''' means new or edit mode. Cancel stops the close, Yes saves, and No clears errors and disposes
    ''' the form when the MDI parent is closing. Any errors still showing, for example after a
    ''' failed save, then block the close.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_CFOP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." + Chr(13) + "Salvar Registro?", vbYesNoCancel + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel : e.Cancel = True : Exit Sub
                        Case vbYes : Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut key, so KeyDown stays the only place that runs the
    ''' action.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads CD_ID from the current grid row into Codigo_Pesquisado and loads it. The grid must
    ''' have a CD_ID column.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History is offered only for a saved record. frm_Nome is set so the log form knows which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Shows the field hint while txt_CFOP has focus; SemFocus below undoes it when focus leaves.
    ''' </summary>
    Private Sub txt_CFOP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CFOP.GotFocus
        Call ComFocus(Me, txt_CFOP, "Código do CFOP para Contribuintes.", 1)
    End Sub

    Private Sub txt_CFOP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CFOP.LostFocus
        Call SemFocus(Me, txt_CFOP, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character code Numeros returns for it.
    ''' </summary>
    Private Sub txt_CFOP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CFOP.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CFOP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CFOP.KeyDown
        Try
            ' The lookup key opens the same CFOP search as the button.
            If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
                Call btn_CFOP_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Skips the lookup when the text has not changed since focus arrived. A numeric code is looked
    ''' up in TBL_CFOP: no match sets an error and cancels, keeping focus here, while a match fills
    ''' lbl_CFOP and clears the error. Non-numeric text sets a required-field error without
    ''' cancelling, and Gravar later refuses to save while that error stands.
    ''' </summary>
    Private Sub txt_CFOP_Validating(sender As Object, e As CancelEventArgs) Handles txt_CFOP.Validating
        Try
            If txt_DescCampo = txt_CFOP.Text Then Exit Sub
            If IsNumeric(txt_CFOP.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CFOP Contribuinte."
                System.Windows.Forms.Application.DoEvents()
                Dim TbAux As Recordset = New Recordset
                Dim Sql_Servidor As String = ""
                With TbAux
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    ' ISNULL gives each column a default so the concatenation into lbl_CFOP never
                    ' meets DBNull.
                    Sql_Servidor = "SELECT ISNULL(DS_CFOP_DENTRO, '0.000') AS DS_CFOP_DENTRO, ISNULL(DS_CFOP_FORA, '0.000') AS DS_CFOP_FORA, ISNULL(DS_NATUREZA_OPERACAO, '') AS DS_NATUREZA_OPERACAO FROM DBO.TBL_CFOP WHERE CD_CFOP = " & Codigo_Numerico(txt_CFOP.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Sql_Servidor)
                    Sql_Servidor = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP, "Nenhum CFOP com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CFOP.Text = .Fields("DS_NATUREZA_OPERACAO").Value & " - " & .Fields("DS_CFOP_DENTRO").Value & " - " & .Fields("DS_CFOP_FORA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbAux = Nothing
            Else
                lbl_CFOP.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP, "Código do CFOP para Contribuinte é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CFOP_Click(sender As Object, e As EventArgs) Handles btn_CFOP.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCFOP, "frm_CFOP", False, False)
            ' When the search leaves lbl_CFOP set to SELEÇÃO MULTIPLA, the grid is reloaded and
            ' the form reset through Cancelar instead of keeping a single code in the field.
            If lbl_CFOP.Text = "SELEÇÃO MULTIPLA" Then
                Carrega_Grid_Itens()
                Cancelar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every item listed in the grid, which holds all items of this document type, after
    ''' one confirmation. No renumbering follows because no items remain.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If MsgBox("Confirma Exclusão de Todas as CFOP de Devolução Atuais?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If
            ' Rows are read from the bound grid by index. The grid is reloaded only after the
            ' loop, so indexes stay valid while deleting.
            For I = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                Deleta_Dados("TBL_TIPO_DOCUMENTOS_CFOP", "(CD_ID = " & dgv_Detalhamento.Rows().Item(I).Cells("CD_ID").Value & ")")
            Next
            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbOKOnly + vbInformation, My.Application.Info.Title)

            Carrega_Totais_Itens()

            ' Novo(2) closes the working recordset, which may still point at a deleted row, and
            ' returns to new mode.
            Novo(2)
            If txt_CFOP.Enabled = True Then
                txt_CFOP.Focus()
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
