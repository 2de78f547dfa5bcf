''' <summary>
''' Maintains one delivery-term record (a description and a number of days) in TBL_PRAZO_ENTREGA,
''' reading it back through the SEL_PRAZO_ENTREGA view. Toolbar clicks send the configured shortcut
''' key with SendKeys, and the form's KeyDown handler dispatches every action to Novo, Gravar,
''' Localizar, Relatorio, Alterar, Excluir or Cancelar, so mouse and keyboard take one path.
''' Controla_Botoes sets the screen for mode 1 (new), 3 (edit) or 4 (record shown) from the
''' permission row in TbPermissoes, which Load fills before anything else runs. lbl_Cod holds the
''' key, and a non-numeric value means an unsaved new record; a disabled btn_Editar means the screen
''' may hold unsaved input. Localizar loads the record whose key is in the shared Codigo_Pesquisado
''' and then resets that value to 0.
''' </summary>
Public Class frm_Prazo_Entrega

  ''' <summary>
  ''' Shared by Localizar and Gravar. Gravar writes into whatever row Localizar left open, and only
  ''' opens an empty query of its own when this recordset is closed.
  ''' </summary>
  Dim TbPrazo_Entrega As New ADODB.Recordset
  ''' <summary>
  ''' Permission row for this form and the current user, filled on Load. Every read of X_INCLUIR,
  ''' X_EXCLUIR or X_ALTERAR depends on it being open and positioned on a row.
  ''' </summary>
  Dim TbPermissoes As New ADODB.Recordset

  ''' <summary>
  ''' Screen snapshot taken in mode 4. A length of 1 (a single empty slot) means no snapshot exists
  ''' yet.
  ''' </summary>
  Dim Vetor_Dados_Atual(0) As String
  ''' <summary>
  ''' Baseline snapshot from the previous mode 4 pass, compared with Vetor_Dados_Atual to record
  ''' field changes.
  ''' </summary>
  Dim Vetor_Dados_Anterior(0) As String

  ''' <summary>
  ''' Opens the permission row for this form and user and appends " - SOMENTE LEITURA" to the
  ''' caption when the user has none of the three rights.
  ''' </summary>
  Private Function Get_Permissao_User_OLD() As Byte

    Try

      frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      Application.DoEvents()

      With TbPermissoes

        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = 3 'adUseClient

        Dim Pesquisa_SQL As String

        ' Filters the permission view by the form's Name and the logged-in user's code, so the
        ' form's Name must match the DS_NOMEFORM value stored for it.
        Pesquisa_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                       "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Pesquisa_SQL)

        Pesquisa_SQL = vbNullString

        ' Only the lack of all three rights counts as read-only; a single granted right leaves the
        ' caption unchanged.
        If (TbPermissoes!X_INCLUIR = False) And (TbPermissoes!X_EXCLUIR = False) And (TbPermissoes!X_ALTERAR = False) Then
          Me.Text = Me.Text & " - SOMENTE LEITURA"
        End If

      End With

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Function

  ''' <summary>
  ''' Assigns toolbar icons by position in the main form's shared image list, so each index must
  ''' keep pointing at the intended picture if that list is reordered.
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

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Comando 1 prepares a new record, 3 opens the shown record for editing and 4 returns to view
  ''' mode after a load; any other value only updates the status bar. Users without any of the three
  ''' rights get the read-only branch whatever Comando is.
  ''' </summary>
  Private Sub Controla_Botoes(ByVal Comando As Byte)

    Try

      frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
      Application.DoEvents()

      ' Uses And, so all three fields are read. A user holding only X_EXCLUIR still goes into the
      ' Select below.
      If (TbPermissoes!X_INCLUIR = False) And (TbPermissoes!X_EXCLUIR = False) And (TbPermissoes!X_ALTERAR = False) Then
        Habilita_Campo(2, Me)
        btn_Novo.Enabled = False
        btn_Salvar.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False
      Else

        Select Case Comando

          Case 1 '// NOVO

            If TbPermissoes!X_INCLUIR = True Then
              Habilita_Campo(1, Me)
              btn_Salvar.Enabled = True
              btn_Excluir.Enabled = True

              ' A new record starts with 0 days shown rather than an empty field.
              txt_NrDias.Text = 0

            Else
              Habilita_Campo(2, Me)
              btn_Salvar.Enabled = False
              btn_Excluir.Enabled = False
            End If

            ' Shrinking both snapshots back to one slot makes the next mode 4 pass only seed the
            ' baseline. For example, after saving a new record, Localizar calls mode 4, Anterior
            ' has length 1, nothing is logged, and Anterior becomes the fresh snapshot.
            ReDim Vetor_Dados_Atual(0)
            ReDim Vetor_Dados_Anterior(0)

            btn_Novo.Enabled = False
            btn_Editar.Enabled = False
            btn_Cancelar.Enabled = True

            frm_Principal.ErrorProvider.Clear()

          ' Without X_ALTERAR this case changes nothing, so the buttons keep the state left by the
          ' previous mode.
          Case 3

            If TbPermissoes!X_ALTERAR = True Then
              Habilita_Campo(1, Me)

              btn_Salvar.Enabled = True
              btn_Editar.Enabled = False

              If TbPermissoes!X_EXCLUIR = True Then
                btn_Excluir.Enabled = True
              Else
                btn_Excluir.Enabled = False
              End If

              btn_Cancelar.Enabled = True

            End If

          ' After this case btn_Editar is enabled only for users with X_ALTERAR. Novo, Relatorio,
          ' the search shortcut and FormClosing read a disabled btn_Editar as pending input, so a
          ' user without that right is always asked to save there.
          Case 4

            Habilita_Campo(2, Me)

            If TbPermissoes!X_INCLUIR = True Then
              btn_Novo.Enabled = True
            Else
              btn_Novo.Enabled = False
            End If

            btn_Salvar.Enabled = False

            If TbPermissoes!X_ALTERAR = True Then
              btn_Editar.Enabled = True
            Else
              btn_Editar.Enabled = False
            End If

            btn_Excluir.Enabled = False

            btn_Cancelar.Enabled = False

            frm_Principal.ErrorProvider.Clear()

            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

            ' Changes are logged only when an earlier snapshot exists, comparing it with the one
            ' just taken under the key in lbl_Cod.
            If Vetor_Dados_Anterior.Length > 1 Then
              Grava_Vetor_Dados_Tela(Me, "TBL_PRAZO_ENTREGA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
            End If

            ' The current snapshot becomes the baseline for the next comparison.
            Vetor_Dados_Anterior = Vetor_Dados_Atual

        End Select

      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' A new record (non-numeric key) is saved before printing. If Gravar is blocked or fails, the
  ''' key stays non-numeric and no report is produced. A loaded record that is being edited by a
  ''' user with X_ALTERAR gets a save prompt instead.
  ''' </summary>
  Private Sub Relatorio()

    Try

      If Not IsNumeric(lbl_Cod.Text) Then
        Gravar()
        If Not IsNumeric(lbl_Cod.Text) Then
          Exit Sub
        End If
      Else
        ' AndAlso stops the btn_Editar test when the user lacks X_ALTERAR, so read-only users are
        ' never prompted.
        If (TbPermissoes!X_ALTERAR = True) AndAlso (Not btn_Editar.Enabled) Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar()
          End If
        End If
      End If

      frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
      Application.DoEvents()

      Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
      ' Passes the layout file and the report title strings; this form contributes no filter of
      ' its own (Nothing, "" and 0).
      Centra_Relatorio("rel_Prazo_Entrega.lay", "RELAÇÃO DE PRAZOS DE ENTREGA CADASTRADAS.", "Relatório de Prazos de Entrega Cadastradas", Nothing, "", 0)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' The btn_Editar guard stops the shortcut key from entering edit mode when the button is
  ''' disabled, that is, while already editing or without X_ALTERAR.
  ''' </summary>
  Private Sub Alterar()

    Try

      If Not btn_Editar.Enabled Then
        Exit Sub
      End If

      Controla_Botoes(3)

      ' Focus is requested only when the field is enabled after mode 3.
      If txt_Prazo_Entrega.Enabled Then
        txt_Prazo_Entrega.Focus()
      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' A saved record is reloaded from the database, discarding any edits. An unsaved one is reset
  ''' with Type_Cast and returned to mode 1.
  ''' </summary>
  Private Sub Cancelar()

    Try

      If IsNumeric(lbl_Cod.Text) Then
        ' Localizar reads its key from Codigo_Pesquisado, not from lbl_Cod.
        Codigo_Pesquisado = lbl_Cod.Text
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
  ''' The btn_Excluir guard keeps the shortcut key inert in view mode and for users without delete
  ''' rights in edit mode. A saved record is deleted by key after a confirmation whose default
  ''' answer is No. An unsaved one is only discarded after its own confirmation.
  ''' </summary>
  Private Sub Excluir()

    Try

      If Not btn_Excluir.Enabled Then
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
      Application.DoEvents()

      If IsNumeric(lbl_Cod.Text) Then

        If MsgBox("Confirma Exclusã do Prazo de Entrega : " & txt_Prazo_Entrega.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
          Exit Sub
        End If

        Loading_Inicia(False)
        ' The IsNumeric test above keeps lbl_Cod.Text to a numeric value before it is placed in
        ' the filter text.
        Deleta_Dados("TBL_PRAZO_ENTREGA", "(CD_PRAZO_ENTREGA = " & lbl_Cod.Text & ")")

      Else

        If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
          Exit Sub
        End If

      End If

      ' Novo(2) skips the save prompt and closes the recordset, so the next Gravar opens a fresh
      ' empty query instead of writing to the deleted row.
      Novo(2)

      If txt_Prazo_Entrega.Enabled Then
        txt_Prazo_Entrega.Focus()
      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Flow: guard, commit the field in focus, check required input, write through the recordset,
  ''' fetch the new key if needed, then reload with Localizar so labels, buttons and snapshots match
  ''' the stored row.
  ''' </summary>
  Private Sub Gravar(Optional ByVal Comando As Byte = Nothing)

    Try

      If Not btn_Salvar.Enabled Then
        Exit Sub
      End If

      ' Moving focus makes the current control run its Validating handler. The DoEvents call below
      ' lets the queued keystroke be processed before the fields are read.
      System.Windows.Forms.SendKeys.Send("{TAB}")

      frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
      Application.DoEvents()

      ' Checked again here because Validating never runs for a field that never received focus.
      If Trim(txt_Prazo_Entrega.Text) = "" Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_Prazo_Entrega, "Nome do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      End If

      ' Any error icon on any control of the form blocks the save, not only the one set just
      ' above.
      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
      Application.DoEvents()

      Loading_Inicia(False)

      With TbPrazo_Entrega

        ' State 0 (closed) happens on first use or after Novo(2). The filter CD_PRAZO_ENTREGA = 0
        ' returns an empty, updatable set that serves only as the target for AddNew.
        If .State = 0 Then
          Dim Pesquisa_SQL As String = "SELECT " & _
                                       "CD_PRAZO_ENTREGA, " & _
                                       "CD_USUARIO, " & _
                                       "CD_USUARIOAT, " & _
                                       "DS_PRAZO_ENTREGA, " & _
                                       "NR_DIAS, " & _
                                       "DT_CADASTRO, " & _
                                       "DT_ATUALIZACAO FROM DBO.TBL_PRAZO_ENTREGA WHERE (CD_PRAZO_ENTREGA = 0)"
          .Open(Pesquisa_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
          Pesquisa_SQL = vbNullString
        End If

        ' The creating user (CD_USUARIO) is set only on insert. CD_USUARIOAT below is overwritten
        ' on every save.
        If Not IsNumeric(lbl_Cod.Text) Then
          .AddNew()
          .Fields("CD_USUARIO").Value = Codigo_Usuario
        End If

        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
        .Fields("DS_PRAZO_ENTREGA").Value = txt_Prazo_Entrega.Text

        ' A non-numeric day count, such as an empty field, is stored as NULL instead of raising a
        ' conversion error.
        If IsNumeric(txt_NrDias.Text) Then
          .Fields("NR_DIAS").Value = txt_NrDias.Text
        Else
          .Fields("NR_DIAS").Value = DBNull.Value
        End If
        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
        .Update()

      End With

      frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

      ' The new key is read with Busca_Identity right after Update so Localizar can reload the
      ' inserted row.
      If Not IsNumeric(lbl_Cod.Text) Then
        lbl_Cod.Text = Busca_Identity("TBL_PRAZO_ENTREGA")
      End If

      Codigo_Pesquisado = lbl_Cod.Text
      Localizar()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception

      ' CancelUpdate needs an open recordset positioned on a row, so it is skipped when the
      ' failure happened before the open or on an empty set.
      If TbPrazo_Entrega.State = 1 AndAlso Not TbPrazo_Entrega.BOF AndAlso Not TbPrazo_Entrega.EOF Then TbPrazo_Entrega.CancelUpdate()
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Does nothing while Codigo_Pesquisado is 0. Otherwise it reopens the recordset on that key,
  ''' resets Codigo_Pesquisado and copies each field only when it holds a usable value. A NULL field
  ''' leaves its control as Type_Cast(Me) left it.
  ''' </summary>
  Private Sub Localizar()
    Try

      If Codigo_Pesquisado = 0 Then
        Exit Sub
      End If

      Type_Cast(Me)

      Dim Pesquisa_SQL As String

      frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
      Application.DoEvents()

      Loading_Inicia(False)

      With TbPrazo_Entrega

        ' The previous record's recordset is closed before it is reopened on the new key.
        If .State = 1 Then .Close()
        Pesquisa_SQL = "SELECT " & _
                       "CD_PRAZO_ENTREGA, " & _
                       "CD_USUARIO, " & _
                       "DS_LOGIN, " & _
                       "CD_USUARIOAT, " & _
                       "DS_LOGINAT, " & _
                       "DS_PRAZO_ENTREGA, " & _
                       "NR_DIAS, " & _
                       "DT_CADASTRO, " & _
                       "DT_ATUALIZACAO FROM DBO.SEL_PRAZO_ENTREGA " & _
                       "WHERE (CD_PRAZO_ENTREGA = " & Codigo_Pesquisado & ")"
        .Open(Pesquisa_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        ' Resetting the key makes a later call without a new search do nothing.
        Codigo_Pesquisado = 0
        Pesquisa_SQL = vbNullString

        ' If the key matches no row, reading Fields at EOF raises an ADO error. Trata_Erros
        ' handles it, and mode 4 is not reached.
        If IsNumeric(.Fields("CD_PRAZO_ENTREGA").Value) Then lbl_Cod.Text = .Fields("CD_PRAZO_ENTREGA").Value

        If IsNumeric(.Fields("NR_DIAS").Value) Then txt_NrDias.Text = .Fields("NR_DIAS").Value

        If Not IsDBNull(.Fields("DS_PRAZO_ENTREGA").Value) Then txt_Prazo_Entrega.Text = .Fields("DS_PRAZO_ENTREGA").Value

        If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value


        If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

        frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
        Application.DoEvents()

        If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

        If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
          lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
        End If

      End With

      ' txt_DescCampo keeps the focused control's text so the Validating handler can tell an
      ' untouched field from an edited one.
      If Not Me.ActiveControl Is Nothing Then
        txt_DescCampo = Me.ActiveControl.Text
      End If

      ' Mode 4 takes the screen snapshot after every field has been filled, so the change log
      ' compares loaded values.
      Controla_Botoes(4)

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Comando 0 is a user request: guarded by btn_Novo and, while editing, preceded by a save
  ''' prompt. Comando 2 comes from Excluir and closes the recordset. Both end in mode 1.
  ''' </summary>
  Private Sub Novo(ByVal Comando As Byte)

    Try
      frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
      Application.DoEvents()

      If Comando = 0 Then
        If Not btn_Novo.Enabled Then
          Exit Sub
        End If

        ' A disabled btn_Editar means the screen may hold unsaved input.
        If Not btn_Editar.Enabled Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar()
          End If
        End If
      End If

      If Comando = 2 Then
        If TbPrazo_Entrega.State = 1 Then TbPrazo_Entrega.Close()
      End If

      Type_Cast(Me)

      Controla_Botoes(1)

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Closes and releases both recordsets before handing the form to Libera_Form.
  ''' </summary>
  Private Sub frm_Prazo_Entrega_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    Try

      If TbPrazo_Entrega.State = 1 Then TbPrazo_Entrega.Close()
      TbPrazo_Entrega = Nothing

      If TbPermissoes.State = 1 Then TbPermissoes.Close()
      TbPermissoes = Nothing

      Libera_Form(Me)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Applies only to users with X_ALTERAR. With pending input, Yes saves, No clears the error
  ''' icons, and Cancel, which is the default, aborts the close. After Yes or No the close is still
  ''' cancelled while any error icon remains, for example when Yes was chosen with an empty name.
  ''' When the MDI parent is closing, a No answer also disposes the form.
  ''' </summary>
  Private Sub frm_Prazo_Entrega_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    Try

      If TbPermissoes!X_Alterar = True Then
        If Not btn_Editar.Enabled Then
          Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

            Case MsgBoxResult.Yes
              Gravar()

            Case MsgBoxResult.Cancel
              e.Cancel = True
              Exit Sub

            Case MsgBoxResult.No

              frm_Principal.ErrorProvider.Clear()

              If e.CloseReason = CloseReason.MdiFormClosing Then
                Dispose()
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
  ''' Each branch compares the pressed key with a configured code and requires Shift to be up, then
  ''' exits, so at most one action runs per keystroke.
  ''' </summary>
  Private Sub frm_Prazo_Entrega_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    Try

      '// CD_NOVO = INCLUIR UM NOVO REGISTRO.
      If e.KeyCode = Cd_Novo And e.Shift = False Then
        e.Handled = False
        Novo(0)

        If txt_Prazo_Entrega.Enabled Then
          txt_Prazo_Entrega.Focus()
        End If

        Exit Sub
      End If

      '// CD_SALVAR = SALVAR UM REGISTRO.
      If e.KeyCode = Cd_Salvar And e.Shift = False Then
        e.Handled = False
        Gravar()
        Exit Sub
      End If

      '// CD_PEQUISAR = PESQUISAR REGISTRO CADASTRADO.
      If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
        e.Handled = False

        ' Before a search, an existing record that is being edited gets a save prompt whose
        ' default answer is No. Answering No clears the error icons so the check below does not
        ' block the search.
        If (TbPermissoes!X_ALTERAR = True) AndAlso (Not btn_Editar.Enabled) Then
          If Verifica_Localizar(lbl_Cod.Text, "TBL_PRAZO_ENTREGA", "CD_PRAZO_ENTREGA", 0) Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
              Gravar()
            Else
              frm_Principal.ErrorProvider.Clear()
            End If
          End If
        End If

        ' Unresolved error icons, for example after a failed save, keep the search form from
        ' opening.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
          Exit Sub
        End If

        ' frm_Nome identifies this form to the search window. Localizar then loads whatever key
        ' Codigo_Pesquisado holds, and nothing when it is still 0.
        frm_Nome = Me.Name

        Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)

        Localizar()

        Exit Sub
      End If

      '// CD_IMPRIMIR = IMPRIMIR UM REGISTRO.
      If e.KeyCode = Cd_Imprimir And e.Shift = False Then
        e.Handled = False
        Relatorio()
        Exit Sub
      End If

      '//CD_EDITAR = EDITAR UM REGISTRO.
      If e.KeyCode = Cd_Editar And e.Shift = False Then
        e.Handled = False
        Alterar()
        Exit Sub
      End If

      '//CD_EXCLUIR = EXCLUIR UM REGISTRO.
      If e.KeyCode = Cd_Excluir And e.Shift = False Then
        e.Handled = False
        Excluir()
        Exit Sub
      End If

      '//CD_CANCELAR = CANCELAR A OPERAÇÃO.
      If e.KeyCode = Cd_Cancelar And e.Shift = False Then
        e.Handled = False

        ' Focus moves to the name field before Cancelar reloads or resets the screen.
        If txt_Prazo_Entrega.Enabled Then
          txt_Prazo_Entrega.Focus()
        End If

        Cancelar()
        Exit Sub
      End If

      '//CD_INFOTAB = TABELAS VINCULADAS.
      If e.KeyCode = Cd_InfoTab And e.Shift = False Then
        e.Handled = False
        Informacao_Tabelas(Me, "TBL_PRAZO_ENTREGA", "SEL_PRAZO_ENTREGA")
        Exit Sub
      End If

      '//CD_SAIR = SAIR DO FORMULÁRIO.
      If e.KeyCode = Cd_Sair And e.Shift = False Then
        e.Handled = False
        Me.Close()
        Exit Sub
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub frm_Prazo_Entrega_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

    Try
      Enter_Tab(Me, e)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Permissions are loaded first because Novo(0) ends in Controla_Botoes, which reads
  ''' TbPermissoes. The recordset gets its connection and client cursor before any Localizar or
  ''' Gravar can use it.
  ''' </summary>
  Private Sub frm_Prazo_Entrega_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    Try

      Get_Permissao_Usuario(TbPermissoes, Me)

      Dicas_BarraMenu(Me, bar_Menu)

      Carrega_Imagens()

      Carrega_Configuracoes_Formulario(Me)

      Cria_TxtFoco(Me)

      With TbPrazo_Entrega
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = 3 'adUseClient
      End With

      Novo(0)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Prazo_Entrega_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Prazo_Entrega.GotFocus

    Try
      ComFocus(Me, txt_Prazo_Entrega, "Nome do Prazo de Entrega.", 0)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Prazo_Entrega_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Prazo_Entrega.LostFocus

    Try
      SemFocus(Me, txt_Prazo_Entrega, 1)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Prazo_Entrega_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Prazo_Entrega.KeyPress

    '// PERMITE SOMENTE LETRAS NO CAMPO DE TEXTO.
    e.KeyChar = Letras(e.KeyChar, False)

  End Sub

  ''' <summary>
  ''' Returns early when the text still equals txt_DescCampo. A blank or spaces-only name sets the
  ''' error icon; any other text clears it by passing an empty message.
  ''' </summary>
  Private Sub txt_Prazo_Entrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Prazo_Entrega.Validating

    Try

      If txt_Prazo_Entrega.Text = txt_DescCampo Then
        Exit Sub
      End If

      If Trim(txt_Prazo_Entrega.Text) = "" Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_Prazo_Entrega, "O Nome do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      Else
        Provider_Erro(frm_Principal.ErrorProvider, txt_Prazo_Entrega, "", ErrorIconAlignment.MiddleLeft)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Each toolbar click replays its shortcut key so the KeyDown handler applies the same guards and
  ''' prompts as the keyboard.
  ''' </summary>
  Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

    Try
      ' frm_Chamou is set before the key is sent, since the search runs later from KeyDown.
      frm_Chamou = Me.Name
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

    Try
      System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_Prazo_Entrega_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_Prazo_Entrega.TextChanged

  End Sub

  ''' <summary>
  ''' When another screen opens this form with frm_Nome set to "CHAMOU_CADASTRO" and a key in
  ''' Codigo_Pesquisado, that record is loaded after Load has already prepared an empty new one.
  ''' </summary>
  Private Sub frm_Prazo_Entrega_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

    Try

      Select Case frm_Nome

        Case "CHAMOU_CADASTRO"

          If Codigo_Pesquisado > 0 Then

            Localizar()

          End If

      End Select

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  Private Sub txt_NrDias_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias.GotFocus

    ComFocus(Me, txt_NrDias, "Número de Dias.", 0)

  End Sub

  Private Sub txt_NrDias_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias.LostFocus

    SemFocus(Me, txt_NrDias, 1)

  End Sub

  Private Sub txt_NrDias_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias.KeyPress

    ' Numeros receives and returns a character code, which is converted back to the typed
    ' character.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

    ' The change history is opened only for a saved record, that is, one with a numeric key.
    If IsNumeric(lbl_Cod.Text) Then
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End If

  End Sub

End Class
