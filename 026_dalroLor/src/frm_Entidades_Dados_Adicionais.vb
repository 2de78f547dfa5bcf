' Maintains one row of additional data per entity in TBL_ENTIDADES_DADOS_ADICIONAIS: police and
' army licence numbers and dates, release-for-sale data, and ANP category, registration and
' installation codes, for an entity taken from the clients, suppliers or transporters form. Load
' reads the user's permissions and the company's activity, takes the entity code from the calling
' form, and then either loads the saved row through Localizar or starts a new entry through Novo.
' Toolbar buttons only send keystrokes, so save, edit, delete, cancel, print and close all run
' through the KeyDown handler. Controla_Botoes then sets which buttons and fields are usable,
' based on the permission flags in TbPermissoes. Gravar writes the screen back through the ADO
' recordset Tb_DadosAdicionais and ends with Localizar, which compares screen snapshots to record
' a change history, while hand-typed ANP codes are checked against Excel support tables read
' through the Jet OLE DB provider.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDB
Imports System.IO

Public Class frm_Entidades_Dados_Adicionais
    ''' <summary>
    ''' Holds the row shown on screen. Localizar opens it on the SEL_ENTIDADES_DADOS_ADICIONAIS
    ''' view, and Gravar opens it on the base table when it is closed. Gravar writes through
    ''' whichever of these is open, and Novo(2) closes it so the next save starts from the base
    ''' table. Load gives it its connection and a client-side cursor before any of this happens.
    ''' </summary>
    Dim Tb_DadosAdicionais As New ADODB.Recordset
    ''' <summary>
    ''' Permission flags X_INCLUIR, X_EXCLUIR and X_ALTERAR for this form and user, filled by
    ''' Get_Permissao_Usuario in Load. Controla_Botoes, Relatorio and FormClosing read its fields
    ''' directly, so it must be filled before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' The two ANP validating handlers declare their own local Dt_Adapter, so this field is not the
    ''' adapter they fill.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter
    Dim myDA As SqlDataAdapter
    Dim myDataSet As DataSet

    Dim Nr_Umidade As String
    ''' <summary>
    ''' Entity code and name copied from the calling form in Load; they stay 0 and empty when the
    ''' caller is none of the three forms handled there. Gravar uses the code to choose between
    ''' insert and update. Localizar and Controla_Botoes(1) show both values when no saved row
    ''' exists yet.
    ''' </summary>
    Dim Cod_Entidade As Long
    Dim Desc_Entidade As String
    ''' <summary>
    ''' Copy of the global frm_Chamou taken in Load, used by the police licence lookup so it still
    ''' knows the caller if the global changes later; Controla_Botoes reads the global itself, not
    ''' this copy.
    ''' </summary>
    Dim frm_Chamou_Local As String
    ''' <summary>
    ''' Company activity read from the company configuration in Load. It keeps the enum's zero value
    ''' when that configuration returns no row, and ControlarCamposDesabilitadosPorRamoAtividade
    ''' decides from it whether the ANP fields stay usable.
    ''' </summary>
    Dim RamoAtividadeEmpresa As RamoAtividade

    ''' <summary>
    ''' Screen snapshots for the change history. Controla_Botoes(4) stores the current screen in
    ''' Atual and, when Anterior already holds an earlier snapshot, logs the differences before
    ''' Anterior takes over Atual. Both start as one-element arrays and Controla_Botoes(1) resets
    ''' them to that size, which is what stops the first load of a row from being logged.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes itself with a query on SEL_PESQUISA_PERMISSOES_USUARIOS and, when none of
    ''' the include, delete or alter flags is set, appends " - SOMENTE LEITURA" to the form title;
    ''' Load fills TbPermissoes through Get_Permissao_Usuario.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' Lets the status bar repaint with the waiting message before the query blocks the UI
            ' thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter uses this form's Name and the logged user's code, so a form whose Name
            ' changes no longer matches its permission row.
            Dim Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' The flags are read from the current row, so the query must return a row; with an
            ' empty result, reading a field at EOF raises an ADO error, which the Catch reports.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Shares the main form's menu image list and picks each button's image by its position in that
    ''' list, so reordering img_Menus changes the icons shown here. An index past the end of the
    ''' list throws, the Catch reports it, and the buttons after that point get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5) 'Salvar
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets fields and buttons for the mode given by Comando. 1 is new mode, used after Novo or
    ''' after Cancelar on a blank screen; 3 is edit mode, started from Alterar; 4 is browse mode,
    ''' used after Localizar has shown a saved row. Any other value only updates the status text.
    ''' The permission flags are checked first and override whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            ' With no include, delete or alter permission the form is read-only whatever Comando
            ' asks: fields go through Habilita_Campo(2) and the four editing buttons are switched
            ' off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' In new mode the fields open for typing only when the user may include.
                    ' Excluir is enabled together with Salvar, and Excluir itself chooses between
                    ' deleting and abandoning the entry based on whether lbl_Cod is numeric.
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element (Length 1) means the next
                        ' Controla_Botoes(4) stores a snapshot without logging, because the
                        ' history is written only when Anterior has more than one element.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' The product buttons follow the global frm_Chamou at this moment and are
                        ' enabled only when the caller is the clients form; browse mode does not
                        ' touch them again.
                        Select Case frm_Chamou
                            Case "frm_Clientes"
                                Me.btn_Produtos_Autorizados_Policia_Federal.Enabled = True
                                Me.btnProdutosAutorizadosExercito.Enabled = True
                            Case Else
                                Me.btn_Produtos_Autorizados_Policia_Federal.Enabled = False
                                Me.btnProdutosAutorizadosExercito.Enabled = False
                        End Select

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        ' When the entity is known, the header shows its code and name before any
                        ' row is saved. The code in lbl_Cod is what Gravar checks before saving
                        ' and what makes Cancelar reload rather than reset; with Cod_Entidade at
                        ' 0, lbl_Cod keeps its previous text.
                        If Cod_Entidade > 0 Then
                            Me.lbl_Cod.Text = Cod_Entidade
                            Me.lbl_Entidade.Text = Desc_Entidade
                        End If

                        ' Runs after Habilita_Campo so that the ANP fields it disables stay
                        ' disabled even though the other fields were just enabled.
                        Me.ControlarCamposDesabilitadosPorRamoAtividade()

                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode changes nothing unless the user may alter. Excluir separately
                    ' follows the delete permission, and Novo is left as it was.
                    Case 3 'Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                            Me.ControlarCamposDesabilitadosPorRamoAtividade()
                        End If
                    ' Browse mode is reached from Localizar after a saved row is shown. Fields are
                    ' locked, Novo and Editar follow the include and alter permissions, and
                    ' Salvar, Excluir and Cancelar are off, so deleting a saved row requires
                    ' entering edit mode first.
                    Case 4
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The screen is read here, after Localizar has filled it, and the history
                        ' is written against the code in lbl_Cod only when an earlier snapshot
                        ' exists. For example, the first load after opening the form has an
                        ' Anterior of Length 1 and logs nothing. The reload at the end of Gravar
                        ' then finds the snapshot from the previous load and logs what changed.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_DADOS_ADICIONAIS", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigning an array copies the reference, so both names point at the same
                        ' snapshot until the next Carrega_Vetor_Dados_Tela call or a reset
                        ' replaces Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'ajusta tela para empresas que não são de comércio ou TRR
    Private Sub ControlarCamposDesabilitadosPorRamoAtividade()
        ' Activity names are compared as strings through Funcoes.Contains. For Comercio, Trr and
        ' TrrImportacao nothing happens here; for any other activity the ANP category,
        ' registration and installation controls are disabled. Nothing in this method enables them
        ' again.
        If Not Funcoes.Contains(Me.RamoAtividadeEmpresa.ToString, {RamoAtividade.Comercio.ToString, RamoAtividade.Trr.ToString, RamoAtividade.TrrImportacao.ToString}) Then

            Me.lab_Categoria_Estabelecimento.Enabled = False
            Me.cmb_Categoria_Estabelecimento.Enabled = False
            Me.txt_Registro_ANP.Enabled = False
            Me.lab_Registro_ANP.Enabled = False
            Me.btn_Registro_ANP.Enabled = False
            Me.txt_Instalacao_ANP.Enabled = False
            Me.btn_Instalacao_ANP.Enabled = False
            Me.lab_Instalacao_ANP.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Prints the report. When the user may alter and Editar is off, which is how the form looks in
    ''' new or edit mode, it first offers to save so that unsaved input is not left out of the
    ''' printout.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            ' The print-settings form is opened first. Ds_Formula_Relatorio is then emptied before
            ' Centra_Relatorio runs, so no formula value set elsewhere is passed into this report.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = ""

            Call Centra_Relatorio("rel_Cereais_Tabela_PH.lay", "RELATÓRIO PH.", "Relatório de Tabela de PH", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank entry. Comando 0 is the interactive path used by Load and respects the button
    ''' states; 2 comes from Excluir and also closes the recordset. Both paths then run Type_Cast
    ''' and switch to new mode through Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then
                ' With Novo disabled nothing happens. With Editar disabled the screen holds
                ' unsaved input, so the user is offered a save first.
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                ElseIf Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful Gravar ends in Localizar, whose Controla_Botoes(4) turns
                        ' Salvar off. If Salvar is still on, the save stopped early or failed, so
                        ' the new entry is abandoned to avoid losing the typed data.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is ADO's open state. Closing the recordset makes the next Gravar reopen
                ' the base table from scratch instead of writing through a recordset whose row may
                ' have just been deleted.
                If Me.Tb_DadosAdicionais.State = 1 Then
                    Me.Tb_DadosAdicionais.Close()
                End If
            End If

            Call Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode only when Editar is enabled, which browse mode allows only with alter
    ''' permission. The cursor goes to the police licence number when that field is editable.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)

                If Me.txt_NrLicenca_PF.Enabled = True Then
                    Me.txt_NrLicenca_PF.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards screen changes. With a numeric code in lbl_Cod it reloads the saved row through
    ''' Localizar; when no row is saved yet, Localizar only restores the code and name and leaves
    ''' the buttons in their current mode. Otherwise it runs Type_Cast and returns to new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_Cod.Text) = True Then
                Codigo_Pesquisado = Me.lbl_Cod.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the entity's row after a confirmation whose default button is No. When lbl_Cod is
    ''' not numeric it only asks whether to abandon the entry. After either confirmation, Novo(2)
    ''' resets the form to a blank entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & Me.lbl_Entidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Deleta_Dados receives the table name and a WHERE condition built from lbl_Cod,
                ' so every row with that entity code is removed.
                Call Deleta_Dados("TBL_ENTIDADES_DADOS_ADICIONAIS", "(CD_ENTIDADE = " & Me.lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Runs after both branches: it closes the recordset, runs Type_Cast and sets new mode,
            ' then the licence field gets focus when it is editable.
            Call Me.Novo(2)

            If Me.txt_NrLicenca_PF.Enabled = True Then
                Me.txt_NrLicenca_PF.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the screen into TBL_ENTIDADES_DADOS_ADICIONAIS. It inserts when Busca_Count finds no
    ''' row for the entity and otherwise updates the row the recordset stands on. It then reloads
    ''' through Localizar so that labels, buttons and the change history are refreshed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Str_SQL As String = ""

            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a TAB so that the DoEvents below moves focus out of the field being typed in,
            ' letting that field's Validating and LostFocus handlers run before its value is read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' The label text is converted to a number for this comparison, so an empty or
            ' non-numeric label raises an exception that the Catch reports instead of showing this
            ' message.
            If Me.lbl_Cod.Text <= 0 Then
                MsgBox("Nenhuma Entidade foi Selecionada.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_DadosAdicionais
                ' State 0 is ADO's closed state, as before the first load or after Novo(2). The
                ' base table is opened filtered on code 0 with a dynamic, optimistic cursor so
                ' that AddNew can create the row with the table's columns.
                If .State = 0 Then
                    Str_SQL = "SELECT * FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE (CD_ENTIDADE = 0)"

                    .Open(Str_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    Str_SQL = String.Empty
                End If

                ' The check uses Cod_Entidade from Load, not lbl_Cod. When a row exists, nothing
                ' is added and the assignments below change the current row of the open recordset,
                ' which after Localizar is the row read from the view.
                If Busca_Count("TBL_ENTIDADES_DADOS_ADICIONAIS", "CD_ENTIDADE = " & Cod_Entidade) <= 0 Then
                    .AddNew()

                    ' CD_USUARIO is set only when a row is inserted, while CD_USUARIOAT is
                    ' rewritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Each text field below stores DBNull when blank or only spaces. Each date field
                ' stores DBNull when IsDate rejects its text, so a half-typed date is saved as
                ' empty rather than raising an error.
                .Fields("CD_ENTIDADE").Value = Me.lbl_Cod.Text

                If Trim(Me.txt_NrLicenca_PF.Text) <> "" Then
                    .Fields("NR_LICENCA_PF").Value = Me.txt_NrLicenca_PF.Text
                Else
                    .Fields("NR_LICENCA_PF").Value = DBNull.Value
                End If

                If Trim(Me.txt_NrLicenca_Exercito.Text) <> "" Then
                    .Fields("NR_LICENCA_EXERCITO").Value = Me.txt_NrLicenca_Exercito.Text
                Else
                    .Fields("NR_LICENCA_EXERCITO").Value = DBNull.Value
                End If

                If Trim(Me.txt_Motivo_Libera_Venda_PF.Text) <> "" Then
                    .Fields("DS_MOTIVO_LIBERA_VENDA_PF").Value = Me.txt_Motivo_Libera_Venda_PF.Text
                Else
                    .Fields("DS_MOTIVO_LIBERA_VENDA_PF").Value = DBNull.Value
                End If

                If IsDate(Me.txt_DtLicenca_PF.Text) = True Then
                    .Fields("DT_LICENCA_PF").Value = Me.txt_DtLicenca_PF.Text
                Else
                    .Fields("DT_LICENCA_PF").Value = DBNull.Value
                End If

                If IsDate(Me.txt_DtLicenca_Exercito.Text) = True Then
                    .Fields("DT_LICENCA_EXERCITO").Value = Me.txt_DtLicenca_Exercito.Text
                Else
                    .Fields("DT_LICENCA_EXERCITO").Value = DBNull.Value
                End If

                If IsDate(Me.txt_DtProtocolo_PF.Text) = True Then
                    .Fields("DT_PROTOCOLO_PF").Value = Me.txt_DtProtocolo_PF.Text
                Else
                    .Fields("DT_PROTOCOLO_PF").Value = DBNull.Value
                End If

                If IsDate(Me.txt_DtLibera_Venda_PF.Text) = True Then
                    .Fields("DT_LIBERA_VENDA_PF").Value = Me.txt_DtLibera_Venda_PF.Text
                Else
                    .Fields("DT_LIBERA_VENDA_PF").Value = DBNull.Value
                End If

                If Trim(Me.cmb_Categoria_Estabelecimento.Text) <> "" Then
                    ' Only the first three characters of the category combo's text are stored, and
                    ' Localizar finds the item again by those characters. For example, an item
                    ' whose text begins "ABC" is saved as "ABC" and reselected with
                    ' FindString("ABC").
                    .Fields("DS_CATEGORIA_ESTABELECIMENTO").Value = Mid(Me.cmb_Categoria_Estabelecimento.Text, 1, 3)
                Else
                    .Fields("DS_CATEGORIA_ESTABELECIMENTO").Value = DBNull.Value
                End If

                If Trim(Me.txt_Registro_ANP.Text) <> "" Then
                    .Fields("NR_REGISTRO_ANP").Value = Me.txt_Registro_ANP.Text
                Else
                    .Fields("NR_REGISTRO_ANP").Value = DBNull.Value
                End If

                If Trim(Me.txt_Instalacao_ANP.Text) <> "" Then
                    .Fields("NR_INSTALACAO_ANP").Value = Me.txt_Instalacao_ANP.Text
                Else
                    .Fields("NR_INSTALACAO_ANP").Value = DBNull.Value
                End If

                If IsDate(Me.txtDataValidadeLicencaExercito.Text) = True Then
                    .Fields("DT_VALIDADE_LICENCA_EXERCITO").Value = Me.txtDataValidadeLicencaExercito.Text
                Else
                    .Fields("DT_VALIDADE_LICENCA_EXERCITO").Value = DBNull.Value
                End If

                If IsDate(Me.txtDataProtocoloExercito.Text) = True Then
                    .Fields("DT_PROTOCOLO_EXERCITO").Value = Me.txtDataProtocoloExercito.Text
                Else
                    .Fields("DT_PROTOCOLO_EXERCITO").Value = DBNull.Value
                End If

                If IsDate(Me.txtDataLiberaVendaExercito.Text) = True Then
                    .Fields("DT_LIBERA_VENDA_EXERCITO").Value = Me.txtDataLiberaVendaExercito.Text
                Else
                    .Fields("DT_LIBERA_VENDA_EXERCITO").Value = DBNull.Value
                End If

                ' The update stamp comes from Busca_DataHora_Servidor, so every save is stamped by
                ' the same clock whatever the workstation's time is.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                ' Update writes the new or changed row; any failure jumps to the Catch, which
                ' cancels the pending change on the recordset.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Codigo_Pesquisado is the global that Localizar reads for its query, and Localizar
            ' sets it back to 0 once the recordset is open.
            Codigo_Pesquisado = Me.lbl_Cod.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' CancelUpdate is attempted only when the recordset is open and positioned on a row. A
            ' failure while opening, or with no current row, goes straight to the error report.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()

            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row for the global Codigo_Pesquisado from SEL_ENTIDADES_DADOS_ADICIONAIS into the
    ''' screen and switches to browse mode. Callers must set Codigo_Pesquisado first, because the
    ''' query reads it directly.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Type_Cast runs first because each field below is assigned only when its column holds
            ' a value; a null or non-date column leaves whatever Type_Cast put in that field.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_DadosAdicionais
                ' The previous recordset is closed so the same object can be reopened on the view,
                ' and Gravar later writes through this reopened recordset.
                If .State = 1 Then .Close()

                Dim Str_SQL = "SELECT * FROM DBO.SEL_ENTIDADES_DADOS_ADICIONAIS WHERE (CD_ENTIDADE = " & Codigo_Pesquisado & ")"

                .Open(Str_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                Codigo_Pesquisado = 0

                Str_SQL = String.Empty

                ' With no saved row, only the code and name captured in Load are shown. The method
                ' returns before Controla_Botoes(4), so the buttons stay in their current mode and
                ' no snapshot is taken.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)

                    Me.lbl_Cod.Text = Cod_Entidade
                    Me.lbl_Entidade.Text = Desc_Entidade

                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then Me.lbl_Cod.Text = .Fields("CD_ENTIDADE").Value

                If IsDBNull(.Fields("NR_LICENCA_PF").Value) = False Then Me.txt_NrLicenca_PF.Text = .Fields("NR_LICENCA_PF").Value
                If IsDBNull(.Fields("NR_LICENCA_EXERCITO").Value) = False Then Me.txt_NrLicenca_Exercito.Text = .Fields("NR_LICENCA_EXERCITO").Value
                If IsDBNull(.Fields("DS_MOTIVO_LIBERA_VENDA_PF").Value) = False Then Me.txt_Motivo_Libera_Venda_PF.Text = .Fields("DS_MOTIVO_LIBERA_VENDA_PF").Value

                If IsDBNull(.Fields("NR_REGISTRO_ANP").Value) = False Then Me.txt_Registro_ANP.Text = .Fields("NR_REGISTRO_ANP").Value
                If IsDBNull(.Fields("NR_INSTALACAO_ANP").Value) = False Then Me.txt_Instalacao_ANP.Text = .Fields("NR_INSTALACAO_ANP").Value

                ' Date columns are tested with IsDate rather than IsDBNull, which skips both null
                ' values and anything that does not read as a date.
                If IsDate(.Fields("DT_LICENCA_PF").Value) = True Then Me.txt_DtLicenca_PF.Text = .Fields("DT_LICENCA_PF").Value
                If IsDate(.Fields("DT_LICENCA_EXERCITO").Value) = True Then Me.txt_DtLicenca_Exercito.Text = .Fields("DT_LICENCA_EXERCITO").Value
                If IsDate(.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) = True Then Me.txtDataValidadeLicencaExercito.Text = .Fields("DT_VALIDADE_LICENCA_EXERCITO").Value
                If IsDate(.Fields("DT_PROTOCOLO_PF").Value) = True Then Me.txt_DtProtocolo_PF.Text = .Fields("DT_PROTOCOLO_PF").Value
                If IsDate(.Fields("DT_LIBERA_VENDA_PF").Value) = True Then Me.txt_DtLibera_Venda_PF.Text = .Fields("DT_LIBERA_VENDA_PF").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_PROTOCOLO_EXERCITO").Value) = True Then Me.txtDataProtocoloExercito.Text = .Fields("DT_PROTOCOLO_EXERCITO").Value
                If IsDate(.Fields("DT_LIBERA_VENDA_EXERCITO").Value) = True Then Me.txtDataLiberaVendaExercito.Text = .Fields("DT_LIBERA_VENDA_EXERCITO").Value

                If IsDBNull(.Fields("DS_CATEGORIA_ESTABELECIMENTO").Value) = False Then
                    ' FindString returns the first item that starts with the stored three
                    ' characters, or -1 when none does, which leaves the combo with no selection;
                    ' a null category selects the first item instead.
                    Me.cmb_Categoria_Estabelecimento.SelectedIndex = Me.cmb_Categoria_Estabelecimento.FindString(Mid(.Fields("DS_CATEGORIA_ESTABELECIMENTO").Value, 1, 3))
                Else
                    Me.cmb_Categoria_Estabelecimento.SelectedIndex = 0
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                ' Login names and the entity description are read only from the view; Gravar never
                ' writes these columns.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then Me.lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
            End With

            ' Browse mode also records the change history, comparing this freshly loaded screen
            ' with the previous snapshot.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both recordsets if they are open, drops the references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Adicionais_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()

            Tb_DadosAdicionais = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the form's actions. Toolbar buttons send the configured keys, so clicks and
    ''' keyboard shortcuts both arrive here. Each branch requires Shift to be up, so a Shift
    ''' combination of the same key is not handled here, and the first matching branch wins.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Adicionais_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                ' Handled is left False, so the key still goes through normal processing after the
                ' action runs.
                e.Handled = False

                Call Me.Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Me.Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Me.Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If Me.txt_NrLicenca_PF.Enabled = True Then
                    Me.txt_NrLicenca_PF.Focus()
                End If

                Call Me.Cancelar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False

                Call Me.Relatorio()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Me.Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If Me.txt_NrLicenca_PF.Enabled = True Then
                    Me.txt_NrLicenca_PF.Focus()
                End If

                Call Me.Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Informacao_Tabelas receives both the base table this form writes and the view it
                ' reads.
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_DADOS_ADICIONAIS", "SEL_ENTIDADES_DADOS_ADICIONAIS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Dados_Adicionais_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab along with the form itself.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Sends the key configured for editing, wrapped in braces as SendKeys requires for
            ' named keys, so the KeyDown handler performs the action as if the key had been typed;
            ' the other toolbar buttons below work the same way.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Dados_Adicionais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Permissions are loaded first because Controla_Botoes, reached through Localizar or
            ' Novo at the end of Load, and FormClosing both read TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            Dim DsEmpresa As New DataSet
            ' NR_TIPO_EMPRESA is converted with CInt into the RamoAtividade enum. A non-numeric
            ' value makes CInt throw, and the Catch then skips the rest of Load.
            DsEmpresa = Get_Configuracoes_Empresa()

            If DsEmpresa.Tables.Count > 0 Then
                If DsEmpresa.Tables(0).Rows.Count > 0 Then
                    Me.RamoAtividadeEmpresa = CInt(DsEmpresa.Tables(0).Rows(0).Item("NR_TIPO_EMPRESA").ToString)
                End If
            End If

            With Tb_DadosAdicionais
                ' The connection and client-side cursor are set once here; Localizar and Gravar
                ' only open and close the recordset on this connection.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The global is copied before the Select Case so that later code on this form still
            ' has the caller's name.
            frm_Chamou_Local = frm_Chamou

            ' The entity comes from whichever form opened this one. The caller's label text is
            ' converted to Long, so an empty or non-numeric code there throws into the Catch.
            Select Case frm_Chamou
                Case "frm_Clientes"
                    Cod_Entidade = frm_Clientes.lbl_Cod.Text
                    Desc_Entidade = frm_Clientes.txt_Entidade.Text
                Case "frm_Fornecedor"
                    Cod_Entidade = frm_Fornecedor.lbl_Cod.Text
                    Desc_Entidade = frm_Fornecedor.txt_Entidade.Text
                Case "frm_Transportador"
                    Cod_Entidade = frm_Transportador.lbl_Cod.Text
                    Desc_Entidade = frm_Transportador.txt_Entidade.Text
            End Select

            ' An existing row is loaded and shown in browse mode; otherwise the form opens as a
            ' new entry for this entity through Novo(0).
            If Busca_Count("TBL_ENTIDADES_DADOS_ADICIONAIS", "CD_ENTIDADE = " & Cod_Entidade) > 0 Then
                Codigo_Pesquisado = Cod_Entidade

                Call Me.Localizar()
            Else
                Call Me.Novo(0)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users who may alter are asked about unsaved data, and Editar being off is taken as the
    ''' sign that a new or edited entry is pending. Cancel is the default button and keeps the form
    ''' open. Yes saves first. No discards the entry and, when the MDI parent is closing, disposes
    ''' the form directly. The close is then also cancelled whenever Verifica_ErrorProvider returns
    ''' True.
    ''' </summary>
    Private Sub frm_Entidades_Dados_Adicionais_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True

                            Exit Sub
                        Case Is = MsgBoxResult.Yes 'Sim
                            Gravar(0)
                        Case Is = MsgBoxResult.No 'Não
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                frm_Principal.ErrorProvider.Clear()

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Dados_Adicionais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Maximizes the form when it is first displayed.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub txt_DtLibera_Venda_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLibera_Venda_PF.GotFocus
        ' Each input field calls ComFocus on entry, with the field and a hint text, and SemFocus
        ' on exit.
        Call ComFocus(Me, Me.txt_DtLibera_Venda_PF, "Data Liberada para Venda Polícia Federal.", 0)
    End Sub

    Private Sub txt_DtLibera_Venda_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLibera_Venda_PF.LostFocus
        Call SemFocus(Me, Me.txt_DtLibera_Venda_PF, 1)
    End Sub
    ''' <summary>
    ''' Filters keystrokes through Numeros by character code. txtDataLiberaVendaExercito is also
    ''' listed on txt_DtLicenca_Exercito_KeyPress, so its keys pass through Numeros twice.
    ''' </summary>
    Private Sub txt_DtLibera_Venda_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLibera_Venda_PF.KeyPress, txtDataLiberaVendaExercito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty date is accepted. Any other text must pass Format_Data, which receives the text box
    ''' itself, and setting Cancel keeps focus in the field until it does; the other date Validating
    ''' handlers follow the same rule.
    ''' </summary>
    Private Sub txt_DtLibera_Venda_PF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLibera_Venda_PF.Validating
        Try
            If Trim(Me.txt_DtLibera_Venda_PF.Text) <> "" Then
                If Format_Data(Me.txt_DtLibera_Venda_PF, Me.txt_DtLibera_Venda_PF.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtLicenca_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLicenca_PF.GotFocus
        Call ComFocus(Me, Me.txt_DtLicenca_PF, "Data de Licença Polícia Federal.", 0)
    End Sub
    Private Sub txt_DtLicenca_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLicenca_PF.LostFocus
        Call SemFocus(Me, Me.txt_DtLicenca_PF, 1)
    End Sub
    Private Sub txt_DtLicenca_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLicenca_PF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLicenca_PF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLicenca_PF.Validating
        Try
            If Trim(Me.txt_DtLicenca_PF.Text) <> "" Then
                If Format_Data(Me.txt_DtLicenca_PF, Me.txt_DtLicenca_PF.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtLicenca_Exercito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLicenca_Exercito.GotFocus
        Call ComFocus(Me, Me.txt_DtLicenca_Exercito, "Data de Licença Exército.", 0)
    End Sub
    Private Sub txt_DtLicenca_Exercito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLicenca_Exercito.LostFocus
        Call SemFocus(Me, Me.txt_DtLicenca_Exercito, 1)
    End Sub
    ''' <summary>
    ''' Shared by the army licence, validity and release-for-sale date boxes, using the same Numeros
    ''' filter as the police date boxes.
    ''' </summary>
    Private Sub txt_DtLicenca_Exercito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLicenca_Exercito.KeyPress, txtDataValidadeLicencaExercito.KeyPress, txtDataLiberaVendaExercito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_DtLicenca_Exercito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLicenca_Exercito.Validating
        Try
            If Trim(Me.txt_DtLicenca_Exercito.Text) <> "" Then
                If Format_Data(Me.txt_DtLicenca_Exercito, txt_DtLicenca_Exercito.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtDataValidadeLicencaExercito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataValidadeLicencaExercito.Validating
        Try
            If Trim(Me.txtDataValidadeLicencaExercito.Text) <> "" Then
                If Format_Data(Me.txtDataValidadeLicencaExercito, Me.txtDataValidadeLicencaExercito.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrLicenca_Exercito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLicenca_Exercito.GotFocus
        Call ComFocus(Me, Me.txt_NrLicenca_Exercito, "Número da Licença do Exército.", 0)
    End Sub

    Private Sub txt_NrLicenca_Exercito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLicenca_Exercito.KeyPress
        ' The licence number, reason and ANP code boxes filter keystrokes through Letras, while
        ' the date boxes use Numeros.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrLicenca_Exercito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLicenca_Exercito.LostFocus
        Call SemFocus(Me, Me.txt_NrLicenca_Exercito, 1)
    End Sub

    Private Sub txt_NrLicenca_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLicenca_PF.GotFocus
        Call ComFocus(Me, Me.txt_NrLicenca_PF, "Número da Licença Polícia Federal.", 0)
    End Sub

    Private Sub txt_NrLicenca_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLicenca_PF.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrLicenca_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLicenca_PF.LostFocus
        Call SemFocus(Me, Me.txt_NrLicenca_PF, 1)
    End Sub

    Private Sub txt_Motivo_Libera_Venda_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motivo_Libera_Venda_PF.GotFocus
        Call ComFocus(Me, Me.txt_Motivo_Libera_Venda_PF, "Motivo Liberação Venda Polícia Federal.", 0)
    End Sub

    Private Sub txt_Motivo_Libera_Venda_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Motivo_Libera_Venda_PF.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Motivo_Libera_Venda_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motivo_Libera_Venda_PF.LostFocus
        Call SemFocus(Me, Me.txt_Motivo_Libera_Venda_PF, 1)
    End Sub

    Private Sub btn_ConsultaLicencaPoliciaFederal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ConsultaLicencaPoliciaFederal.Click
        ' Works only for a numeric entity code. frm_Nome is set with a "_Policia_Federal" suffix
        ' before frm_WebBrowser opens, whereas the other lookups on this form set it to the bare
        ' form name.
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name & "_Policia_Federal"

            ' Applies only when the caller was the clients form and a CNPJ is filled in. Dots,
            ' slash and dash are stripped before copying, so "12.345.678/0001-90" goes to the
            ' clipboard as "12345678000190".
            If frm_Chamou_Local = "frm_Clientes" AndAlso Trim(frm_Clientes.txt_NrCNPJ.Text) <> "" Then
                Clipboard.SetText(Replace(Replace(Replace(frm_Clientes.txt_NrCNPJ.Text, ".", ""), "/", ""), "-", ""))
            End If

            Call Centra_Pesquisa(frm_WebBrowser, "", False, False)
        End If
    End Sub
    Private Sub txt_DtProtocolo_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtProtocolo_PF.GotFocus
        Call ComFocus(Me, Me.txt_DtProtocolo_PF, "Data de Protocolo Polícia Federal.", 0)
    End Sub

    Private Sub txt_DtProtocolo_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtProtocolo_PF.LostFocus
        Call SemFocus(Me, Me.txt_DtProtocolo_PF, 1)
    End Sub

    ''' <summary>
    ''' txtDataProtocoloExercito is also wired to txtDataProtocoloExercito_KeyPress, so its keys
    ''' pass through Numeros twice.
    ''' </summary>
    Private Sub txt_DtProtocolo_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtProtocolo_PF.KeyPress, txtDataProtocoloExercito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtProtocolo_PF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtProtocolo_PF.Validating
        Try
            If Trim(Me.txt_DtProtocolo_PF.Text) <> "" Then
                If Format_Data(Me.txt_DtProtocolo_PF, Me.txt_DtProtocolo_PF.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Registro_ANP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Registro_ANP.GotFocus
        Call ComFocus(Me, Me.txt_Registro_ANP, "Número de Registro ANP.", 0)
    End Sub

    Private Sub txt_Registro_ANP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Registro_ANP.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Registro_ANP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Registro_ANP.LostFocus
        Call SemFocus(Me, Me.txt_Registro_ANP, 1)
    End Sub

    Private Sub txt_Registro_ANP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Registro_ANP.Validating
        Try
            If Me.txt_Registro_ANP.Text = txt_DescCampo Then Exit Sub 'cancela a validação caso o usuário aperte esc e saia do campo

            If Trim(Me.txt_Registro_ANP.Text) <> "" Then
                Dim DsPesq = New DataSet
                Dim BsPesq = New BindingSource
                Dim Filtro As String
                Dim Sql As String
                ' The first condition drops the sheet's header row, whose text in this column is
                ' "Cod. Agente ANP". The ? is the single positional parameter filled below.
                Filtro = "([ANPT001-SIMP] <> 'Cod. Agente ANP') AND " & _
                         "([ANPT001-SIMP] = ?)"

                Sql = "SELECT * FROM [AgenteRegulado$] WHERE " & Filtro

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                Application.DoEvents()

                Dim Arquivo As String = ""
                ' Scans the support folder for the first file whose name starts with "T001",
                ' taking the name as the part of the path after the folder prefix; for example,
                ' with "A.xls" and "T001_Agentes.xls" the loop stops on the second.
                For Each Itens In System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio")
                    Arquivo = Split(Itens.ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)
                    If Mid(Arquivo, 1, 4) = "T001" Then
                        Exit For
                    End If
                Next

                ' The test is repeated because, after a loop with no match, Arquivo holds the last
                ' file's name, or stays empty when the folder has no files.
                If Not Mid(Arquivo, 1, 4) = "T001" Then
                    MsgBox("Tabela de Apoio ANP [Agentes Regulados] não Encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Jet reads the workbook as a database, with each sheet as a table named by the
                ' sheet name and a trailing $.
                Dim ConnString = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & Arquivo & ";Extended Properties=Excel 8.0;"

                Dim Dt_Adapter As New OleDbDataAdapter(Sql, ConnString)
                ' OLE DB parameters are positional, so the name is ignored and the value fills the
                ' one ? in the query.
                Dt_Adapter.SelectCommand.Parameters.AddWithValue("@Codigo", Me.txt_Registro_ANP.Text)
                Dt_Adapter.Fill(DsPesq, 0)

                BsPesq.DataSource = DsPesq

                ' A missing code only marks the field through the error provider. Cancel is not
                ' set, so the user can leave the field with the mark showing; a found code or an
                ' empty field clears the mark.
                If DsPesq.Tables(0).Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Registro_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Registro_ANP, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Registro_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Registro_ANP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Registro_ANP.Click
        Try
            ' frm_Nome identifies this form to the search form before it opens.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqANP_Agentes_Regulados, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Instalacao_ANP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Instalacao_ANP.GotFocus
        Call ComFocus(Me, Me.txt_Instalacao_ANP, "Código de Instalação ANP.", 0)
    End Sub

    Private Sub txt_Instalacao_ANP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Instalacao_ANP.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Instalacao_ANP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Instalacao_ANP.LostFocus
        Call SemFocus(Me, Me.txt_Instalacao_ANP, 1)
    End Sub

    Private Sub txt_Instalacao_ANP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Instalacao_ANP.Validating
        Try
            If Me.txt_Instalacao_ANP.Text = txt_DescCampo Then Exit Sub 'cancela a validação caso o usuário aperte esc e saia do campo

            If Trim(Me.txt_Instalacao_ANP.Text) <> "" Then
                Dim DsPesq = New DataSet
                Dim BsPesq = New BindingSource
                Dim Filtro As String
                Dim Sql As String
                ' The first condition drops the header row, whose text in this column is
                ' "COD_INSTALACAO", and the second matches the typed code.
                Filtro = "([ANPT008-SIMP] <> 'COD_INSTALACAO') AND " & _
                         "([ANPT008-SIMP] = ?)"

                ' The installation table spans two sheets that are queried together with UNION,
                ' which also drops rows that are identical in both sheets.
                Sql = "SELECT * FROM [Parte_1$] WHERE " & Filtro & " UNION SELECT * FROM [Parte_2$] WHERE " & Filtro

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                Application.DoEvents()

                Dim Arquivo As String = ""
                ' Same file search as for the registration code, now for the first file whose name
                ' starts with "T008".
                For Each Itens In System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio")
                    Arquivo = Split(Itens.ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)
                    If Mid(Arquivo, 1, 4) = "T008" Then
                        Exit For
                    End If
                Next

                If Not Mid(Arquivo, 1, 4) = "T008" Then
                    MsgBox("Tabela de Apoio ANP [Códigos de Instalação] não Encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                Dim ConnString = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & Arquivo & ";Extended Properties=Excel 8.0;"

                Dim Dt_Adapter As New OleDbDataAdapter(Sql, ConnString)
                ' Two values are added because the statement has two ? placeholders, one for each
                ' sheet, and they are filled in order.
                Dt_Adapter.SelectCommand.Parameters.AddWithValue("@Codigo1", Me.txt_Instalacao_ANP.Text)
                Dt_Adapter.SelectCommand.Parameters.AddWithValue("@Codigo2", Me.txt_Instalacao_ANP.Text)
                Dt_Adapter.Fill(DsPesq, 0)

                BsPesq.DataSource = DsPesq

                If DsPesq.Tables(0).Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Instalacao_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Instalacao_ANP, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Instalacao_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Instalacao_ANP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Instalacao_ANP.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqANP_Instalacao, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Opens the change log search only for a numeric code, with frm_Nome set to this form.
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Produtos_Autorizados_Policia_Federal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produtos_Autorizados_Policia_Federal.Click
        ' Opens the police-authorised products detail only for a numeric code and while the button
        ' is enabled, which new mode allows only when the caller is the clients form.
        If IsNumeric(Me.lbl_Cod.Text) Then
            If Me.btn_Produtos_Autorizados_Policia_Federal.Enabled = True Then
                Call Centra_Detalhamento(frm_Entidades_Produtos_Policia_Federal, 1)
            End If
        End If
    End Sub
    Private Sub ProdutosExercitoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProdutosAutorizadosExercito.Click
        ' Same rule for the army-authorised products detail: a numeric code and an enabled button,
        ' which again depends on the caller being the clients form.
        If IsNumeric(Me.lbl_Cod.Text) Then
            If Me.btnProdutosAutorizadosExercito.Enabled Then
                Call Centra_Detalhamento(frm_Entidades_Produtos_Exercito, 1)
            End If
        End If
    End Sub

    Private Sub txtDataProtocoloExercito_GotFocus(sender As Object, e As EventArgs) Handles txtDataProtocoloExercito.GotFocus
        Call ComFocus(Me, Me.txtDataProtocoloExercito, "Data de Protocolo Exército.", 0)
    End Sub
    Private Sub txtDataProtocoloExercito_LostFocus(sender As Object, e As EventArgs) Handles txtDataProtocoloExercito.LostFocus
        Call SemFocus(Me, Me.txtDataProtocoloExercito, 1)
    End Sub
    ''' <summary>
    ''' Same rule as the other date fields: empty passes, and otherwise Format_Data must accept the
    ''' text before focus can leave.
    ''' </summary>
    Private Sub txtDataProtocoloExercito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataProtocoloExercito.Validating
        Try
            If Trim(Me.txtDataProtocoloExercito.Text) <> "" Then
                If Format_Data(Me.txtDataProtocoloExercito, Me.txtDataProtocoloExercito.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtDataLiberaVendaExercito_GotFocus(sender As Object, e As EventArgs) Handles txtDataLiberaVendaExercito.GotFocus
        Call ComFocus(Me, Me.txtDataLiberaVendaExercito, "Data Liberada para Venda Exército.", 0)
    End Sub
    Private Sub txtDataLiberaVendaExercito_LostFocus(sender As Object, e As EventArgs) Handles txtDataLiberaVendaExercito.LostFocus
        Call SemFocus(Me, Me.txtDataLiberaVendaExercito, 1)
    End Sub
    Private Sub txtDataLiberaVendaExercito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataLiberaVendaExercito.Validating
        Try
            If Trim(Me.txtDataLiberaVendaExercito.Text) <> "" Then
                If Format_Data(Me.txtDataLiberaVendaExercito, Me.txtDataLiberaVendaExercito.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs together with txt_DtProtocolo_PF_KeyPress, which also lists this box, so each key is
    ''' filtered by Numeros twice.
    ''' </summary>
    Private Sub txtDataProtocoloExercito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataProtocoloExercito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
