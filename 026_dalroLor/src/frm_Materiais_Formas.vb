' Maintains rows of TBL_MATERIAIS_FORMAS (code, name, notes, five combo choices stored as their
' indexes, and an optional device code). Toolbar clicks replay the matching shortcut keys, so
' every action converges in the form's KeyDown handler, which dispatches to Novo, Gravar,
' Localizar, Relatorio, Alterar, Excluir and Cancelar. TbPermissoes is loaded first at Load, and
' Controla_Botoes reads it to set the buttons for mode 1 (new record), 3 (editing) or 4 (record
' shown). Many routines treat a disabled btn_Editar as "entry or editing in progress, possibly
' unsaved". Gravar writes through the shared TbFormas and then calls Localizar, which reopens
' TbFormas on the loaded row and consumes the shared Codigo_Pesquisado by resetting it to 0.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial
Public Class frm_Materiais_Formas
	''' <summary>
	''' Its connection and client cursor are set once in Load. After Localizar it stays open on the
	''' loaded row, so Gravar edits that row. Novo(2) and FormClosed close it.
	''' </summary>
	Dim TbFormas As New ADODB.Recordset
	''' <summary>
	''' Filled by Get_Permissao_Usuario at Load. X_INCLUIR, X_ALTERAR and X_EXCLUIR are read on
	''' almost every action, so it must be open before Controla_Botoes or FormClosing runs.
	''' </summary>
	Dim TbPermissoes As New ADODB.Recordset
	''' <summary>
	''' A one-element array is the "no baseline" state; Controla_Botoes(4) only logs changes once
	''' the previous snapshot holds real screen data.
	''' </summary>
	Dim Vetor_Dados_Atual(0) As String
	Dim Vetor_Dados_Anterior(0) As String

  Private Function Get_Permissao_User_OLD() As Byte
    Try
      frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      Application.DoEvents()

      With TbPermissoes
        .ActiveConnection = CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
        Dim Sql As String
        Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" _
				& " AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
        Sql = ""
        ' The form counts as read-only only when all three rights are false; any single right
        ' removes the suffix.
        If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
          Me.Text = Me.Text & " - SOMENTE LEITURA"
        End If
      End With
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Function
  ''' <summary>
  ''' Icons are taken by fixed position from the main form's image list: 0 to 9 in toolbar order,
  ''' and 96 for the history button. An index past the list's end throws
  ''' ArgumentOutOfRangeException, which the Catch reports.
  ''' </summary>
  Private Sub Carrega_Imagens()
    Try
      bar_Menu.ImageList = frm_Principal.img_Menus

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
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Comando selects the mode: 1 for a new record, 3 to edit, 4 once a record is shown. Any other
  ''' value only updates the status text. Habilita_Campo gets 1 where Salvar becomes enabled and 2
  ''' where it is disabled.
  ''' </summary>
  Private Sub Controla_Botoes(ByVal Comando As Byte)
    Try
      frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
      Application.DoEvents()
      ' With no include, delete or alter right the form is locked whatever the mode. The
      ' mode-specific steps, including snapshot logging, are then skipped.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
        Call Habilita_Campo(2, Me)
        btn_Novo.Enabled = False
        btn_Salvar.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False
      Else
        Select Case Comando
          Case 1
            ' Without the include right, mode 1 still clears the snapshots and proposes a code,
            ' but the fields stay locked and Salvar stays off.
            If TbPermissoes.Fields("X_INCLUIR").Value = True Then
              Call Habilita_Campo(1, Me)
              btn_Salvar.Enabled = True
              btn_Excluir.Enabled = True
            Else
              Call Habilita_Campo(2, Me)
              btn_Salvar.Enabled = False
              btn_Excluir.Enabled = False
            End If
            ' Clearing both snapshots means the next mode-4 load only sets a baseline; nothing is
            ' logged for a record that was just created.
            ReDim Vetor_Dados_Atual(0)
            ReDim Vetor_Dados_Anterior(0)
            btn_Novo.Enabled = False
            btn_Editar.Enabled = False
            btn_Cancelar.Enabled = True
            ' The code box gets whatever Busca_MaxItem returns for CD_FORMA. Gravar calls it again
            ' if the box is left non-numeric.
            txt_Codigo.Text = Busca_MaxItem("CD_FORMA", "TBL_MATERIAIS_FORMAS", "")
            frm_Principal.ErrorProvider.Clear()
          Case 3 'EDITAR 
            ' Without the alter right, mode 3 leaves every button and field unchanged.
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
            End If
          ' Mode 4 leaves btn_Editar enabled only with the alter right. Relatorio, Novo,
          ' FormClosing and KeyDown read a disabled btn_Editar as an unsaved editing state.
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
            ' For example, the first load after a new record finds Vetor_Dados_Anterior still at
            ' length 1, so nothing is written. After an edit is saved, Gravar calls Localizar,
            ' which reaches this point again with the earlier load as baseline, so
            ' Grava_Vetor_Dados_Tela receives both the old and the new values for this code.
            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
            If Vetor_Dados_Anterior.Length > 1 Then
              Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FORMAS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
            End If

            ' The values just shown become the baseline for the next load in mode 4.
            Vetor_Dados_Anterior = Vetor_Dados_Atual
        End Select
      End If
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' The report filters on the code, so an unsaved record is saved first. If saving was not
  ''' possible, no record exists for the code and no report is built.
  ''' </summary>
  Private Sub Relatorio()
    Try
      If Not IsNumeric(txt_Codigo.Text) Then
        Call Gravar(0)
        If Not IsNumeric(txt_Codigo.Text) OrElse Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_FORMAS", "CD_FORMA", 0) = False Then Exit Sub
      Else
        ' For a code already in the box, a save is offered only to users with the alter right
        ' while the form is in editing state (btn_Editar disabled). Declining still prints from
        ' the stored row.
        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
          If btn_Editar.Enabled = False AndAlso MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
            Call Gravar(0)
          End If
        End If
      End If
      frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
      Application.DoEvents()
      Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
      ' The report filter takes the code as a number. For code 12 the formula reads
      ' {SEL_MATERIAIS_FORMAS.CD_FORMA} = 12. It is set in the shared Ds_Formula_Relatorio before
      ' Centra_Relatorio runs.
      Ds_Formula_Relatorio = "{SEL_MATERIAIS_FORMAS.CD_FORMA} = " & txt_Codigo.Text
      Call Centra_Relatorio("rel_Materiais_Formas.lay", "RELAÇÃO DE FORMAS CADASTRADAS.", "Relatório de Formas Cadastradas", Nothing, "", 0)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Acts only while btn_Editar is enabled, that is, after Controla_Botoes(4) has shown a record to
  ''' a user with the alter right.
  ''' </summary>
  Private Sub Alterar()
    Try
      If btn_Editar.Enabled = False Then Exit Sub
      Call Controla_Botoes(3)
      If txt_Codigo.Enabled Then txt_Codigo.Focus()
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' A numeric code reloads the stored row through Localizar, which discards unsaved edits and
  ''' returns to mode 4. A code proposed for a new record is numeric too; Localizar then finds no
  ''' row, only refills the code, and leaves the mode unchanged. A non-numeric code resets the form
  ''' to new-record mode.
  ''' </summary>
  Private Sub Cancelar()
    Try
      If IsNumeric(txt_Codigo.Text) Then
        Codigo_Pesquisado = txt_Codigo.Text
        Call Localizar()
      Else
        Call Type_Cast(Me)
        Call Controla_Botoes(1)
      End If
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' btn_Excluir is enabled in mode 1 with the include right and in mode 3 with the delete right.
  ''' Either way the form then starts a fresh record through Novo(2), which closes TbFormas.
  ''' </summary>
  Private Sub Excluir()
    Try
      If btn_Excluir.Enabled = False Then Exit Sub
      frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
      Application.DoEvents()
      If IsNumeric(txt_Codigo.Text) Then
        ' vbDefaultButton2 makes "No" the default, so pressing Enter does not delete.
        If MsgBox("Confirma Exclusão da Forma : " & txt_Forma.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
        Call Loading_Inicia(False)
        Call Deleta_Dados("TBL_MATERIAIS_FORMAS", "(CD_FORMA = " & txt_Codigo.Text & ")")
      Else
        If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
      End If
      Call Novo(2)
      If txt_Codigo.Enabled Then txt_Codigo.Focus()
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Exits unless Salvar is enabled, so Gravar calls from Novo, Relatorio, FormClosing and KeyDown
  ''' do nothing outside modes 1 and 3. On success it ends by reloading the row.
  ''' </summary>
  Private Sub Gravar(ByVal Comando As Byte)
    Try
      If btn_Salvar.Enabled = False Then Exit Sub

      ' The queued TAB is processed at the DoEvents below. That moves focus off the current
      ' control so its Validating handler sets or clears its ErrorProvider entry before the check.
      SendKeys.Send("{TAB}")

      frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
      Application.DoEvents()
      If Not IsNumeric(txt_Codigo.Text) Then
        txt_Codigo.Text = Busca_MaxItem("CD_FORMA", "TBL_MATERIAIS_FORMAS", "")
      End If
      ' A blank or whitespace-only name adds an error here even if the name box was never visited,
      ' so the check below blocks the save.
      If Trim(txt_Forma.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma, "Nome da Forma é Obrigatório.", ErrorIconAlignment.MiddleLeft)

      ' Any remaining ErrorProvider entry on the form, including an unknown device code, aborts
      ' the save. Focus then moves to a flagged control, and nothing is written.
      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
        Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

      Application.DoEvents()
      Call Loading_Inicia(False)
      With TbFormas
        ' A closed TbFormas means no row is loaded (first save, or after Novo(2)). It is opened
        ' with CD_FORMA = 0 to get an updatable set with the table's columns for AddNew. An open
        ' TbFormas is the view row Localizar loaded, and the assignments below update it in place.
        If .State = ADODB.ObjectStateEnum.adStateClosed Then
          Dim Sql As String = "SELECT * FROM DBO.TBL_MATERIAIS_FORMAS WHERE (CD_FORMA = 0)"
          .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
          Sql = ""
        End If
        ' Only a code not yet stored adds a row and sets the creator CD_USUARIO. An existing code
        ' keeps its creator, and only CD_USUARIOAT records the current user.
        If Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_FORMAS", "CD_FORMA", 0) = False Then
          .AddNew()
          .Fields("CD_USUARIO").Value = Codigo_Usuario
        End If
        .Fields("CD_FORMA").Value = txt_Codigo.Text
        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
        .Fields("DS_FORMA").Value = txt_Forma.Text
        .Fields("DS_OBSERVACOES").Value = txt_OBS.Text
        ' Each combo is stored as its SelectedIndex, so an empty selection is saved as -1.
        ' Localizar assigns the number straight back to SelectedIndex.
        .Fields("X_LARGURA").Value = cmb_Largura.SelectedIndex
        .Fields("X_EXPESSURA").Value = cmb_Espessura.SelectedIndex
        .Fields("X_COMPRIMENTO").Value = cmb_Comprimento.SelectedIndex
        .Fields("X_DIAMETRO").Value = cmb_Diametro.SelectedIndex
        .Fields("X_PAREDE").Value = cmb_Parede.SelectedIndex
        ' The device is optional: an empty or non-numeric box is stored as NULL rather than as a
        ' number.
        If IsNumeric(txt_Dispositivo.Text) Then
          .Fields("CD_DISPOSITIVO").Value = txt_Dispositivo.Text
        Else
          .Fields("CD_DISPOSITIVO").Value = DBNull.Value
        End If
        ' The update time comes from the server through Busca_DataHora_Servidor(4), not from the
        ' client clock.
        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
        .Update()
      End With
      frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
      ' Reloading refreshes the date and user labels and runs Controla_Botoes(4), which logs the
      ' differences from the previous load and returns the form to view mode.
      Codigo_Pesquisado = txt_Codigo.Text
      Call Localizar()
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      ' Pending field assignments are cancelled only when the recordset is open and on a row.
      ' Otherwise the error is just reported.
      If TbFormas.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not TbFormas.BOF AndAlso Not TbFormas.EOF Then TbFormas.CancelUpdate()
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Does nothing when Codigo_Pesquisado is 0. It reopens TbFormas on the view
  ''' SEL_MATERIAIS_FORMAS, which also supplies DS_LOGIN, DS_LOGINAT and DS_DISPOSITIVO for the
  ''' labels. A successful load ends in mode 4.
  ''' </summary>
  Private Sub Localizar()
    Try
      If Codigo_Pesquisado = 0 Then Exit Sub
      Call Type_Cast(Me)
      frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
      Application.DoEvents()
      Call Loading_Inicia(False)
      With TbFormas
        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
        Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_FORMAS WHERE (CD_FORMA = " & Codigo_Pesquisado & ")"
        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        ' The shared code is cleared right after the query, so a later call cannot reload the same
        ' record by accident.
        Codigo_Pesquisado = 0
        Sql = ""
        ' When no row matches, only the code box is refilled. Controla_Botoes is not called, so
        ' the buttons keep their current mode.
        If .RecordCount <= 0 Then
          Call Loading_Fim(False)
          txt_Codigo.Text = Busca_MaxItem("CD_FORMA", "TBL_MATERIAIS_FORMAS", "")
          Exit Sub
        End If

        If IsNumeric(.Fields("CD_FORMA").Value) Then txt_Codigo.Text = .Fields("CD_FORMA").Value
        If Not IsDBNull(.Fields("DS_FORMA").Value) Then txt_Forma.Text = .Fields("DS_FORMA").Value
        If Not IsDBNull(.Fields("DS_OBSERVACOES").Value) Then txt_OBS.Text = .Fields("DS_OBSERVACOES").Value
        If IsNumeric(.Fields("CD_DISPOSITIVO").Value) Then txt_Dispositivo.Text = .Fields("CD_DISPOSITIVO").Value
        ' A NULL in any of these five columns makes Convert.ToInt32 throw. The Catch then skips
        ' the remaining labels and Controla_Botoes(4).
        cmb_Largura.SelectedIndex = Convert.ToInt32(.Fields("X_LARGURA").Value)
        cmb_Espessura.SelectedIndex = Convert.ToInt32(.Fields("X_EXPESSURA").Value)
        cmb_Comprimento.SelectedIndex = Convert.ToInt32(.Fields("X_COMPRIMENTO").Value)
        cmb_Diametro.SelectedIndex = Convert.ToInt32(.Fields("X_DIAMETRO").Value)
        cmb_Parede.SelectedIndex = Convert.ToInt32(.Fields("X_PAREDE").Value)
        If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
        If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
        Application.DoEvents()
        If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
        If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
        If Not IsDBNull(.Fields("DS_DISPOSITIVO").Value) Then lbl_Dispositivo.Text = .Fields("DS_DISPOSITIVO").Value
      End With
      ' When the form was not opened from another register, txt_DescCampo takes the focused
      ' control's text. The Validating handlers exit when the text equals txt_DescCampo, so the
      ' just-loaded value is not revalidated or looked up again.
      If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
      Call Controla_Botoes(4)
      Call Loading_Fim(False)
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Comando 0 is a user-started new record (also used by Load). It requires btn_Novo to be enabled
  ''' and offers to save first while editing. Comando 2 comes from Excluir and closes TbFormas so
  ''' the next Gravar opens an empty set instead of editing the deleted row.
  ''' </summary>
  Private Sub Novo(ByVal Comando As Byte)
    Try
      frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
      Application.DoEvents()
      If Comando = 0 Then
        If btn_Novo.Enabled = False Then Exit Sub
        ' If the user chose to save and validation left errors, the form stays on the current
        ' record so they can be fixed.
        If btn_Editar.Enabled = False AndAlso MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
          Call Gravar(0)
          If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
        End If
      End If
      If (Comando = 2 AndAlso TbFormas.State = ADODB.ObjectStateEnum.adStateOpen) Then TbFormas.Close()
      Call Type_Cast(Me)
      Call Controla_Botoes(1)
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Both recordsets are closed before being released, then Libera_Form runs for this form.
  ''' </summary>
  Private Sub frm_Materiais_Formas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      If TbFormas.State = ADODB.ObjectStateEnum.adStateOpen Then TbFormas.Close()
      TbFormas = Nothing
      If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
      TbPermissoes = Nothing
      Call Libera_Form(Me)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Only users with the alter right are asked anything. An unsaved editing state prompts with
  ''' Cancel as the default.
  ''' </summary>
  Private Sub frm_Materiais_Formas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      If TbPermissoes.Fields("X_Alterar").Value = True Then
        If btn_Editar.Enabled = False Then
          ' Cancel keeps the form open. Yes runs Gravar. No clears the errors and, when the MDI
          ' parent is closing, disposes the form.
          Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
            Case vbCancel
              e.Cancel = True
              Exit Sub
            Case vbYes
              Call Gravar(0)
            Case vbNo
              frm_Principal.ErrorProvider.Clear()
              If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
          End Select
        End If
        ' Any ErrorProvider entry left after the prompt keeps the form open. For example, a "Yes"
        ' whose save failed validation does not close.
        e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
      End If
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Every toolbar button sends its shortcut here through SendKeys, so the guards in each routine
  ''' apply the same way to clicks and keys. Every branch requires Shift not to be held.
  ''' </summary>
  Private Sub frm_Materiais_Formas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      If e.KeyCode = Cd_Novo And e.Shift = False Then
        e.Handled = False
        Call Novo(0)
        If txt_Codigo.Enabled Then txt_Codigo.Focus()
        Exit Sub
      End If

      If e.KeyCode = Cd_Salvar And e.Shift = False Then
        e.Handled = False
        Call Gravar(0)
        Exit Sub
      End If

      ' Before searching, a user with the alter right who is editing a record found by
      ' Verifica_Localizar is offered a save, with No as the default. Declining clears the errors
      ' so the search is not blocked.
      If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
        e.Handled = False
        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
          If btn_Editar.Enabled = False AndAlso Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_FORMAS", "CD_FORMA", 0) = True Then
            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
              Call Gravar(0)
            Else
              frm_Principal.ErrorProvider.Clear()
            End If
          End If
        End If
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
        ' frm_Nome gives the shared search form this context. After Centra_Pesquisa returns,
        ' Localizar loads whatever code is in Codigo_Pesquisado; 0 leaves the form unchanged.
        frm_Nome = Me.Name & "_Formas"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Formas", False, False)
        Call Localizar()
        Exit Sub
      End If

      If e.KeyCode = Cd_Imprimir And e.Shift = False Then
        e.Handled = False
        Call Relatorio()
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
        ' Focus moves to the code box first, so any pending validation on the current control runs
        ' before the form is reset.
        If txt_Codigo.Enabled Then txt_Codigo.Focus()
        Call Cancelar()
        Exit Sub
      End If

      If e.KeyCode = Cd_InfoTab And e.Shift = False Then
        e.Handled = False
        Call Informacao_Tabelas(Me, "TBL_MATERIAIS_FORMAS", "SEL_MATERIAIS_FORMAS")
        Exit Sub
      End If

      If e.KeyCode = Cd_Sair And e.Shift = False Then
        e.Handled = False
        Me.Close()
        Exit Sub
      End If
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub frm_Materiais_Formas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    Try
      ' Enter_Tab receives every key the form sees as a character.
      Call Enter_Tab(Me, e)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub frm_Materiais_Formas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' Permissions must be loaded before Novo(0), since Controla_Botoes reads TbPermissoes.
      Call Get_Permissao_Usuario(TbPermissoes, Me)
      Call Dicas_BarraMenu(Me, bar_Menu)
      Call Carrega_Imagens()
      Call Carrega_Configuracoes_Formulario(Me)
      Call Cria_TxtFoco(Me)
      With TbFormas
        ' The Open calls in Gravar and Localizar pass no connection, so they rely on the
        ' ActiveConnection set here.
        .ActiveConnection = CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
        Call Novo(0)
      End With
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub


#Region "Controles de Campos de Dados"
  Private Sub txt_Forma_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Forma.GotFocus
    Call ComFocus(Me, txt_Forma, "Nome da Forma.", 0)
  End Sub
  Private Sub txt_Forma_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Forma.KeyPress
    ' Letras replaces each typed character, so the name box only keeps what that filter returns.
    e.KeyChar = Letras(e.KeyChar, False)
  End Sub
  Private Sub txt_Forma_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Forma.Validating
    Try
      ' An unchanged value, equal to txt_DescCampo, is not checked again. A blank name sets the
      ' error, and any other text clears it with an empty message.
      If txt_Forma.Text = txt_DescCampo Then Exit Sub

      If Trim(txt_Forma.Text) = "" Then
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma, "O Nome da Forma é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      Else
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
#End Region

#Region "Botões do Menu do Sistema"
  Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
    Try
      ' The click replays the configured shortcut key, whose name comes from Busca_Descricao_Tecla
      ' in braces as SendKeys expects. The form's KeyDown handler then does the work.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
    Try
      ' frm_Chamou is set to this form's name so Localizar's check against "CHAMOU_CADASTRO"
      ' passes and txt_DescCampo is refreshed after the search.
      frm_Chamou = Me.Name
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
   & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
#End Region


  Private Sub txt_Forma_TextChanged(sender As Object, e As EventArgs) Handles txt_Forma.TextChanged

  End Sub
  ''' <summary>
  ''' Shown runs after Load, so a record passed in by another register through Codigo_Pesquisado
  ''' replaces the new record that Load prepared.
  ''' </summary>
  Private Sub frm_Materiais_Formas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      Select Case frm_Nome

        Case "CHAMOU_CADASTRO"
          If Codigo_Pesquisado > 0 Then
            Call Localizar()
          End If
      End Select
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub txt_Forma_LostFocus(sender As Object, e As EventArgs) Handles txt_Forma.LostFocus
    Try
      Call SemFocus(Me, txt_Forma, 1)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	  & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
    Try
      Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
    Try
      Call SemFocus(Me, txt_OBS, 1)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
    Call ComFocus(Me, txt_Codigo, "Código da Forma.", 0)
  End Sub
  Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
    ' Numeros maps the typed character's code, and the result replaces the key, so only what it
    ' returns reaches the box.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub
  Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
    Try
      Call SemFocus(Me, txt_Codigo, 1)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Typing a code that exists loads that record. An unknown code stays in the box unchanged, for
  ''' example as the code of a new record. A separate recordset is used for the check, so TbFormas
  ''' is only reopened by Localizar.
  ''' </summary>
  Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
    Try
      If txt_Codigo.Text = txt_DescCampo Then Exit Sub
      If IsNumeric(txt_Codigo.Text) Then
        Dim TbGeral As New ADODB.Recordset
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
        Application.DoEvents()
        With TbGeral
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
          Dim Sql As String
          Sql = "SELECT CD_FORMA FROM DBO.TBL_MATERIAIS_FORMAS" _
        & " WHERE (CD_FORMA = " & txt_Codigo.Text & ")"
          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral, Sql)
          Sql = ""
          If .RecordCount > 0 Then
            Codigo_Pesquisado = .Fields("CD_FORMA").Value
            Call Localizar()
          End If
          .Close()
          TbGeral = Nothing
        End With
      End If
      frm_Principal.st_Status.Text = "Pronto."
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub


  Private Sub txt_Dispositivo_GotFocus(sender As Object, e As EventArgs) Handles txt_Dispositivo.GotFocus
    Call ComFocus(Me, txt_Dispositivo, "Código do Dispositivo.", 0)
  End Sub
  Private Sub txt_Dispositivo_LostFocus(sender As Object, e As EventArgs) Handles txt_Dispositivo.LostFocus
    Call SemFocus(Me, txt_Dispositivo, 1)
  End Sub
  Private Sub txt_Dispositivo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dispositivo.KeyDown
    Try
      ' The field-search key opens the device search as if its button had been clicked.
      If e.KeyCode = Cd_Campo_Pesq Then
        Call btn_Dispositivo_Click(sender, e)
      End If
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub txt_Dispositivo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dispositivo.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub
  ''' <summary>
  ''' A numeric code must exist in TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO. Otherwise the error is
  ''' set and e.Cancel holds focus in the box. An empty or non-numeric box clears the label and
  ''' error, matching Gravar storing NULL.
  ''' </summary>
  Private Sub txt_Dispositivo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dispositivo.Validating
    Try
      If txt_Dispositivo.Text = txt_DescCampo Then Exit Sub
      If IsNumeric(txt_Dispositivo.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dispositivo."
        Application.DoEvents()
        Dim TbGeral As New ADODB.Recordset
        With TbGeral
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
          Dim Sql As String
          Sql = "SELECT DS_DISPOSITIVO FROM DBO.TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO" _
			  & " WHERE CD_DISPOSITIVO = " & txt_Dispositivo.Text
          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral, Sql)
          Sql = ""
          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dispositivo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
          Else
            lbl_Dispositivo.Text = .Fields("DS_DISPOSITIVO").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dispositivo, "", ErrorIconAlignment.MiddleLeft)
          End If
          .Close()
          TbGeral = Nothing
        End With
      Else
        lbl_Dispositivo.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dispositivo, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Dispositivo_Click(sender As Object, e As EventArgs) Handles btn_Dispositivo.Click
    Try
      ' frm_Nome carries the context "frm_Materiais_Formas_Dispositivo_Peso" while the shared
      ' search form is open.
      frm_Nome = Me.Name & "_Dispositivo_Peso"
      Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Formas_Dispositivo_Peso", False, False)
    Catch Exc As Exception
      Call Trata_Erros(Exc.Message & vbCrLf _
	& "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
    ' The change history opens only for a numeric code, with frm_Nome set to this form's name for
    ' frm_PesqLog_Alteracoes.
    If IsNumeric(txt_Codigo.Text) Then
      frm_Nome = Me.Name
      Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End If
  End Sub
End Class
