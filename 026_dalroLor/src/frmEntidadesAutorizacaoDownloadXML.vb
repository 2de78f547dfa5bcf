' Maintains, for the branch whose code is in frm_Filial.txt_Codigo, the rows of
' TBL_ENTIDADES_AUTORIZA_XML that pair a CPF/CNPJ with an entity name, with a grid listing every
' row of that branch. The toolbar buttons only send their shortcut key through SendKeys, so every
' action runs through the form's KeyDown handler, which calls Novo, Gravar, Alterar, Excluir or
' Cancelar. Controla_Botoes sets the screen mode from the permission recordset, and the Enabled
' state of btn_Editar and btn_Salvar is what the other methods read to tell whether an entry is
' unsaved. Codigo_Pesquisado carries the key of the record to load into Localizar, which resets it
' to 0, and a numeric lbl_ID marks a record that already exists in the database.
Imports Mivorio.Empresarial.Utilitarios

Public Class frmEntidadesAutorizacaoDownloadXML

    ''' <summary>
    ''' Recordset for the record on screen: Localizar leaves it open on the loaded row so Gravar can
    ''' update that row in place, and Novo(2) closes it so the next save opens an empty one.
    ''' </summary>
    Dim TbEntidadesAutorizadas As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Used only by LocalizarEntidadeCadastro to copy name and CPF/CNPJ from TBL_ENTIDADES.
    ''' </summary>
    Dim TbEntidades As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario; its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields drive
    ''' Controla_Botoes and FormClosing, so it must be loaded before the first Novo call.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    ''' <summary>
    ''' Grid row to reselect after the grid is reloaded; set on double-click, moved back one after a
    ''' delete and reset to 0 when the grid is empty.
    ''' </summary>
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Set True by Controla_Botoes in mode 3 and False in modes 1 and 4.
    ''' </summary>
    Dim Edicao As Boolean = False
    ''' <summary>
    ''' First visible grid row, captured on double-click and restored when the grid is rebound so
    ''' the list does not jump.
    ''' </summary>
    Dim iTopRow As Integer

    ''' <summary>
    ''' Screen snapshots for the change history: mode 4 compares the new snapshot with the previous
    ''' one and then keeps it as the previous one, while mode 1 shrinks both to one element so no
    ''' history is written for a first save.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String : Dim Vetor_Dados_Anterior(0) As String

    Private Sub frmEntidadesAutorizacaoDownloadXML_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions come first because Novo(0) below reaches Controla_Botoes, which reads
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Client-side cursors make RecordCount available, which LocalizarEntidadeCadastro
            ' relies on to test for a match.
            With TbEntidadesAutorizadas
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Starts the form in new-record mode; the grid is filled after the headers are set up.
            Call Novo(0)
            ' Must run before the first binding in Carrega_Totais_Itens, since it turns off
            ' AutoGenerateColumns and the columns it formats are looked up by name.
            Call Alinha_Header()
            Call Carrega_Totais_Itens()
        Catch ex As Exception
            ' Every handler reports errors the same way, adding the current method name so the
            ' message shows where it failed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes button images by fixed position from the shared image list on frm_Principal; an index
    ''' outside the list throws and leaves the later buttons without an image.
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

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request and runs the guard and the save prompt; 2 is used after a delete
    ''' and closes the recordset; any other value skips both.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status text repaint before the slower work starts.
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                ' btn_Novo is disabled while a new entry is already open (mode 1), so pressing the
                ' key again does nothing.
                If btn_Novo.Enabled = False Then Exit Sub
                ' btn_Editar is disabled in modes 1 and 3, so a disabled button means an entry may
                ' still be unsaved and the user is offered a save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                ' State 1 is adStateOpen; closing it makes Gravar take its State = 0 branch and
                ' open an empty recordset for AddNew.
                If TbEntidadesAutorizadas.State = 1 Then TbEntidadesAutorizadas.Close()
            End If

            Call Type_Cast(Me)

            Call Formata_Campos(st_Status.Text)

            ' Mode 1 enables the fields only when X_INCLUIR is set and clears the history
            ' snapshots.
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the fields, checks for a duplicate CPF/CNPJ in the branch, writes through
    ''' TbEntidadesAutorizadas, then reloads the saved row with Localizar and refreshes the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' Save is only allowed in modes 1 and 3, where btn_Salvar is enabled.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is processed during the DoEvents below, moving focus off the current
            ' field so its Validating handler runs before the checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            Dim Consulta As String

            Call Formata_Campos(st_Status.Text)

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Empty required fields are only flagged here; the Verifica_ErrorProvider check below
            ' is what stops the save.
            If txt_NrCNPJ.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Campo CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_Entidade.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Campo Razão Social é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The duplicate check runs only for a new record (lbl_ID not numeric) whose stripped
            ' text is all digits, for example "123.456.789-09" stripped to "12345678909".
            If IsNumeric(ValidarCaracteresCPFCNPJ(txt_NrCNPJ.Text)) Then
                If Not IsNumeric(lbl_ID.Text) Then
                    ' LIKE with wildcards on both sides matches any stored value that contains the
                    ' text as typed, and single quotes are doubled before being placed in the SQL.
                    If Busca_Count("TBL_ENTIDADES_AUTORIZA_XML", $"NR_CPFCNPJ LIKE '%{Replace(txt_NrCNPJ.Text, "'", "''")}%' AND CD_FILIAL = {frm_Filial.txt_Codigo.Text}") > 0 Then
                        MsgBox("Já Existe Configuração para o CPF/CNPJ Informada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ,
                                           "Já Existe Configuração para o CPF/CNPJ Informada.", ErrorIconAlignment.MiddleLeft)
                        txt_NrCNPJ.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' Any error still shown on the provider, from this method or from a Validating
            ' handler, cancels the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            ' The WHERE CD_AUTORIZACAO = 0 query is used to get an updatable recordset with the
            ' table's columns for AddNew; a closed recordset gets one, and so does an open one
            ' when the entry is new, because it may still hold a record loaded earlier.
            If TbEntidadesAutorizadas.State = 0 Then
                Consulta = "SELECT * FROM DBO.TBL_ENTIDADES_AUTORIZA_XML WHERE (CD_AUTORIZACAO = 0)"
                TbEntidadesAutorizadas.Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Consulta = String.Empty
            ElseIf Not IsNumeric(lbl_ID.Text) Then
                TbEntidadesAutorizadas.Close()
                Consulta = "SELECT * FROM DBO.TBL_ENTIDADES_AUTORIZA_XML WHERE (CD_AUTORIZACAO = 0)"
                TbEntidadesAutorizadas.Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Consulta = String.Empty
            End If

            ' CD_USUARIO is written only when the row is created; CD_USUARIOAT and DT_ATUALIZACAO
            ' below are written on every save.
            If Not IsNumeric(lbl_ID.Text) Then
                TbEntidadesAutorizadas.AddNew()
                TbEntidadesAutorizadas.Fields("CD_USUARIO").Value = Codigo_Usuario
            End If

            TbEntidadesAutorizadas.Fields("CD_FILIAL").Value = frm_Filial.txt_Codigo.Text
            ' Stored as shown in the box, which after validation carries the mask added by
            ' ValidarCaracteresCPFCNPJ.
            TbEntidadesAutorizadas.Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
            TbEntidadesAutorizadas.Fields("DS_ENTIDADE").Value = txt_Entidade.Text

            TbEntidadesAutorizadas.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbEntidadesAutorizadas.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' With pessimistic locking the row stays locked while it is being edited, and Update
            ' writes it.
            TbEntidadesAutorizadas.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the key is read back from the recordset after Update; both branches
            ' reload through Localizar, which switches to mode 4 and writes the change history.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbEntidadesAutorizadas.Fields("CD_AUTORIZACAO").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the new-record shortcut is sent so another entry
            ' starts right after saving.
            If X_Novo_Registro_Item = True Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Discards pending edits so the recordset is not left in the middle of AddNew or an
            ' edit after a failure.
            If TbEntidadesAutorizadas.State = 1 AndAlso Not TbEntidadesAutorizadas.BOF AndAlso Not TbEntidadesAutorizadas.EOF Then TbEntidadesAutorizadas.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is deleted after confirmation; an unsaved entry is only abandoned; in both
    ''' cases the grid is reloaded and the form returns to new-record mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."

            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão das Configurações Padrões?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The delete is limited to the current branch as well as the record key.
                Call Deleta_Dados("TBL_ENTIDADES_AUTORIZA_XML", $"(CD_AUTORIZACAO = {lbl_ID.Text}) AND CD_FILIAL = ({frm_Filial.txt_Codigo.Text})")

                ' Moves the grid selection back one row, so deleting the row at index 3 selects
                ' index 2 after reload; deleting index 0 gives -1, and Carrega_Grid_Itens then
                ' skips reselection.
                Linha_Atual = (Linha_Atual - 1)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Totais_Itens()

            ' Novo(2) also closes the recordset that still points at the deleted row.
            Call Novo(2)

            If txt_NrCNPJ.Enabled Then
                txt_NrCNPJ.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the loaded record to mode 3; without X_ALTERAR, Controla_Botoes leaves the buttons
    ''' and fields unchanged.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Entidade.Enabled Then

                txt_Entidade.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado, limited to the current branch, fills the
    ''' fields and switches to mode 4.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' 0 means no record was requested; callers set Codigo_Pesquisado just before calling.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            If TbEntidadesAutorizadas.State = 1 Then TbEntidadesAutorizadas.Close()

            Dim Consulta As String = $"SELECT * FROM DBO.TBL_ENTIDADES_AUTORIZA_XML WHERE (CD_AUTORIZACAO = {Codigo_Pesquisado}) AND CD_FILIAL = {frm_Filial.txt_Codigo.Text}"

            ' The recordset stays open on this row so a later Gravar updates it instead of adding
            ' a new one.
            TbEntidadesAutorizadas.Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Cleared so that a later call does not reload this record again by accident.
            Codigo_Pesquisado = 0

            Consulta = String.Empty

            lbl_ID.Text = TbEntidadesAutorizadas.Fields("CD_AUTORIZACAO").Value
            txt_NrCNPJ.Text = TbEntidadesAutorizadas.Fields("NR_CPFCNPJ").Value
            txt_Entidade.Text = TbEntidadesAutorizadas.Fields("DS_ENTIDADE").Value

            ' txt_DescCampo keeps the focused control's text as loaded; txt_NrCNPJ_Validating
            ' compares against it to skip a new lookup when the number was not changed.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Mode 4 also takes a new screen snapshot and writes the differences from the previous
            ' snapshot to the history.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("CD_AUTORIZACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("NR_CPFCNPJ").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With automatic columns off, binding fills only the columns already defined on the
            ' grid.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid and then runs Formata_Campos; called after load, save and delete.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()

            Call Formata_Campos(st_Status.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mode 1 is new or cancel, 3 is edit and 4 is view after locate, save or cancel; without any
    ''' of the three permissions the form stays read-only whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."

            System.Windows.Forms.Application.DoEvents()

            ' All three permissions must be False for this branch; any single one leads to the
            ' mode handling below.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'Novo/Cancelar
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Excluir is enabled for a new entry so the user can abandon it
                            ' through the "Cancelar Cadastro?" path in Excluir.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' One-element arrays are the "no snapshot yet" state; mode 4 writes
                        ' history only when the previous snapshot has more than one element.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Edicao = False
                        If txt_NrCNPJ.Enabled Then
                            txt_NrCNPJ.Focus()
                        End If
                        Call Formata_Campos(st_Status.Text)

                        ' Clears errors left from the previous record so they do not block the new
                        ' entry.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar
                        ' Edit mode unlocks the fields and enables Save; Delete depends on
                        ' X_EXCLUIR.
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
                            Edicao = True
                        End If
                    Case 4 'Localizar/Salvar/Cancelar
                        ' View mode locks the fields; New and Edit follow X_INCLUIR and X_ALTERAR,
                        ' and Save, Delete and Cancel are off.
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
                        Edicao = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Snapshot of the screen as it now stands after a load or save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' After a new entry the previous snapshot has one element, so the first
                        ' save writes no history; from the next load onward the previous snapshot
                        ' holds the earlier screen values and the differences are written under
                        ' lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_AUTORIZA_XML", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' The current snapshot becomes the base for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns DS_FILIAL for the given branch code; when an error is reported the function ends
    ''' without a Return and the result is Nothing.
    ''' </summary>
    Private Function BuscarDescricaoFilial(filial As String) As String
        Try
            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_FILIAL FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {filial}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds the grid from scratch with a new DataSet and BindingSource that list every row of
    ''' the current branch, then restores the selected row and the scroll position.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim Filtro As String = ""
            Dim tbl_Itens As DataSet = New DataSet

            Dim Itens_BindingSource As BindingSource = New BindingSource

            Filtro = "SELECT CD_AUTORIZACAO, CD_FILIAL, NR_CPFCNPJ, DS_ENTIDADE " &
                        "FROM DBO.TBL_ENTIDADES_AUTORIZA_XML " &
                        "WHERE (CD_FILIAL = " & frm_Filial.txt_Codigo.Text & ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."

            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            ' The DataSet table is named TBL_ENTIDADES_AUTORIZA_XML, which is the name the
            ' DataMember below looks up.
            Call Set_Data_Pesquisa(Filtro, tbl_Itens, "TBL_ENTIDADES_AUTORIZA_XML", 0)

            Itens_BindingSource.DataSource = tbl_Itens
            Itens_BindingSource.DataMember = tbl_Itens.Tables("TBL_ENTIDADES_AUTORIZA_XML").TableName

            dgv_Detalhamento.DataSource = Itens_BindingSource
            ' With no rows, Linha_Atual goes back to 0 so the next reload starts at the top.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' A negative Linha_Atual, left after deleting the first row, skips reselection and
                ' leaves nothing selected.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False

                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    ' Restores the scroll position saved by the double-click handler.
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Call Loading_Fim(False)

            Filtro = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Strips the mask, checks the length and check digits, puts the mask back on a valid number,
    ''' then loads an existing record for that number or copies the data from the entity register.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            ' A blank field is flagged and nothing else runs.
            If Trim(txt_NrCNPJ.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' A number unchanged since the record was loaded needs no new validation or lookup.
            If txt_NrCNPJ.Text = txt_DescCampo Then
                Exit Sub
            End If

            txt_NrCNPJ.Text = ValidarCaracteresCPFCNPJ(txt_NrCNPJ.Text)

            ' 11 digits are taken as a CPF and 14 as a CNPJ; any other length is flagged, but the
            ' lookup below still runs.
            If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
            Else
                If Len(txt_NrCNPJ.Text) = 11 Then
                    If cpf_Valido(txt_NrCNPJ.Text) Then
                        ' A valid number gets its mask back and the error is cleared by passing an
                        ' empty message.
                        txt_NrCNPJ.Text = ValidarCaracteresCPFCNPJ(txt_NrCNPJ.Text, True)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                    If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                        txt_NrCNPJ.Text = ValidarCaracteresCPFCNPJ(txt_NrCNPJ.Text, True)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            ' Looks for an existing record whose number contains the masked text, returning 0 when
            ' none is found.
            Codigo_Pesquisado = retornarValorConsulta(Of Integer)($"SELECT CD_AUTORIZACAO FROM TBL_ENTIDADES_AUTORIZA_XML WHERE NR_CPFCNPJ LIKE '%{Replace(txt_NrCNPJ.Text, "'", "''")}%' AND CD_FILIAL = {frm_Filial.txt_Codigo.Text}", 0, False)

            If Codigo_Pesquisado > 0 Then
                ' An existing record for this number is loaded in place of a duplicate entry.
                Call Localizar()
            Else
                ' With no record yet, the name is copied from TBL_ENTIDADES when the number is
                ' registered there.
                Call LocalizarEntidadeCadastro(txt_NrCNPJ.Text, frm_Filial.txt_Codigo.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the name and number from the first TBL_ENTIDADES row whose number contains CpfCnpj in
    ''' the given branch; with no match the fields are left as they are.
    ''' </summary>
    Private Sub LocalizarEntidadeCadastro(CpfCnpj As String, filial As String)

        Try

            If TbEntidades.State = 1 Then TbEntidades.Close()

            Dim filtro As String = $"SELECT DS_ENTIDADE, NR_CPFCNPJ, CD_FILIAL FROM TBL_ENTIDADES WHERE NR_CPFCNPJ LIKE '%{Replace(CpfCnpj, "'", "''")}%' AND CD_FILIAL = {filial}"

            TbEntidades.Open(filtro, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            filtro = String.Empty

            ' RecordCount is reliable here because the recordset was given a client-side cursor in
            ' Load.
            If TbEntidades.RecordCount > 0 Then
                txt_Entidade.Text = TbEntidades.Fields("DS_ENTIDADE").Value
                ' The number is replaced by the value stored in the register, which may be
                ' formatted differently from what was typed.
                txt_NrCNPJ.Text = TbEntidades.Fields("NR_CPFCNPJ").Value

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                ' Errors on both fields are cleared since both now hold register data, and focus
                ' moves to the name for review.
                txt_Entidade.Focus()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With InserirCaracteres False it removes dots, slashes and hyphens; with True it masks 11
    ''' characters as a CPF, for example "12345678909" becomes "123.456.789-09", and 14 as a CNPJ,
    ''' for example "12345678000195" becomes "12.345.678/0001-95".
    ''' </summary>
    Private Function ValidarCaracteresCPFCNPJ(CPFCNPJ As String, Optional InserirCaracteres As Boolean = False) As String

        If InserirCaracteres = True Then
            If Len(CPFCNPJ) = 11 Then
                Return Mid(CPFCNPJ, 1, 3) & "." & Mid(CPFCNPJ, 4, 3) & "." & Mid(CPFCNPJ, 7, 3) & "-" & Mid(CPFCNPJ, 10, 2)
            ElseIf Len(CPFCNPJ) = 14 Then
                ' Any other length with InserirCaracteres True reaches no Return, so the function
                ' returns Nothing; the callers only ask for the mask after checking for 11 or 14.
                Return Mid(CPFCNPJ, 1, 2) & "." & Mid(CPFCNPJ, 3, 3) & "." & Mid(CPFCNPJ, 6, 3) & "/" & Mid(CPFCNPJ, 9, 4) & "-" & Mid(CPFCNPJ, 13, 2)
            End If
        Else

            Return CPFCNPJ.Replace(".", "").Replace("/", "").Replace("-", "")
        End If
    End Function

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Only requires a non-blank name; the empty message clears an earlier error.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If Trim(txt_Entidade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Entidade, "Nome do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Sends the save shortcut so the click runs the same KeyDown path as the keyboard.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database, which discards unsaved edits; an unsaved entry
    ''' is cleared and the form goes back to mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the shortcut keys, sent either by the keyboard or by the toolbar buttons; each
    ''' key is ignored while Shift is held.
    ''' </summary>
    Private Sub frmEntidadesAutorizacaoDownloadXML_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Handled stays False, so the key continues through normal processing after the
                ' action.
                e.Handled = False

                Call Novo(0)

                If txt_NrCNPJ.Enabled Then
                    txt_NrCNPJ.Focus()
                End If

                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Call Gravar(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Excluir()

                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If txt_NrCNPJ.Enabled Then
                    txt_NrCNPJ.Focus()
                End If

                Call Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_AUTORIZA_XML", "TBL_ENTIDADES_AUTORIZA_XML")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                ' Closing raises FormClosing, which may offer to save or cancel the close.
                Me.Close()

                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and drops the three recordsets before Libera_Form releases the form.
    ''' </summary>
    Private Sub frmEntidadesAutorizacaoDownloadXML_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidadesAutorizadas.State = 1 Then TbEntidadesAutorizadas.Close()
            TbEntidadesAutorizadas = Nothing

            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for users with X_Alterar; a disabled btn_Editar means an entry may be unsaved, so
    ''' the user can save, discard or stay.
    ''' </summary>
    Private Sub frmEntidadesAutorizacaoDownloadXML_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open with the entry untouched.
                            e.Cancel = True

                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed straight
                                ' away after discarding.
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' The close is also cancelled while errors remain on the provider; the No branch
                ' clears the provider before this check.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmEntidadesAutorizacaoDownloadXML_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab is given every key pressed on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History exists only for saved records, so nothing opens while lbl_ID is not numeric.
        If IsNumeric(lbl_ID.Text) Then
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens
            ' frm_PesqLog_Alteracoes.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' Scroll position is captured before loading so it can be put back afterwards.
                iTopRow = .FirstDisplayedScrollingRowIndex
                If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
                ' The key of the clicked row feeds Localizar, and Linha_Atual keeps the row index
                ' for later grid reloads.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_AUTORIZACAO").Value

                Codigo_Item_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_AUTORIZACAO").Value

                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()

                .FirstDisplayedScrollingRowIndex = iTopRow

                ' Puts the scroll position and the cell selection back on the row that was opened.
                .Rows(Linha_Atual).Cells(0).Selected = True
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Clientes_Click(sender As Object, e As EventArgs) Handles btn_Clientes.Click
        Try
            frm_Nome = Me.Name
            ' Opens the entity search with this form's name in frm_Nome, passing "frm_Entidade".
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Entidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try

            ' Key combinations with Ctrl are left alone.
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If

            If e.KeyCode = Keys.Enter Then

                ' Enter in the name field offers to save, with No as the default answer so an
                ' accidental Enter does not save.
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)

                End If
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")   'Envia A Tecla De Atalho

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
