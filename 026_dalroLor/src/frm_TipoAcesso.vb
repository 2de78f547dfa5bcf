' Maintains records of TBL_TIPO_ACESSOS, each a code plus a description, and limits every action
' by the user's permission flags. Load reads the permission row into TbPermissoes and then starts
' a blank new record. Toolbar clicks send the mapped shortcut keys, so clicks and keys both reach
' KeyDown, which dispatches to Novo, Gravar, Localizar, Relatorio, Alterar, Excluir and Cancelar.
' Gravar writes through TbTipoAcesso and then calls Localizar, which reloads the row and calls
' Controla_Botoes(4) to reset the buttons and record change-log snapshots. Shared variables such
' as Codigo_Pesquisado and frm_Nome carry the selected code between this form and the search
' forms.
Imports System.ComponentModel
Public Class frm_TipoAcesso

  ''' <summary>
  ''' TbTipoAcesso stays open on the row that Localizar last loaded, so Gravar updates that same
  ''' row. TbPermissoes holds the permission row read at Load, and its X_INCLUIR, X_EXCLUIR and
  ''' X_ALTERAR flags gate the buttons and the save prompts.
  ''' </summary>
  Dim TbTipoAcesso, TbPermissoes As New ADODB.Recordset

  ''' <summary>
  ''' Vetor_Dados_Anterior keeps the screen snapshot from the previous Controla_Botoes(4). A length
  ''' of 1 means there is no snapshot yet, and Controla_Botoes(1) resets it to that length.
  ''' </summary>
  Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String  'Vetores Utilizado Para Controle de Log de Alterações


  ''' <summary>
  ''' Reads the permission row for this form name and the current user. If all three flags are
  ''' False, it appends a read-only mark to the caption.
  ''' </summary>
  Private Function Get_Permissao_User_OLD() As Byte

    Try
      frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      Application.DoEvents()

      Dim Tabela As String = ""

      With TbPermissoes
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Tabela = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                      "(DS_NOMEFORM = '" & Name & "') AND " &
                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Tabela)

        Tabela = String.Empty
        'Caso Não Tenha Permisão Para UPDATE, Deixa Tela Como Somente Leitura.
        If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
          Me.Text = Me.Text & " - SOMENTE LEITURA"
        End If
      End With
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Function

  Private Sub Carrega_Imagens()
    Try
      ' Each button takes a fixed position in frm_Principal.img_Menus. If that list is shorter,
      ' the error stops the assignments here, and every later button is left without an image.
      bar_Menu.ImageList = frm_Principal.img_Menus  'Atribui a Barra as Imagens da Biblioteca Escolhida

      btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
      btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
      btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
      btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
      btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
      btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
      btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
      btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
      btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
      btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
      btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Comando 1 prepares a new record, 3 prepares editing and 4 sets the state after a record is
  ''' shown. Any other value only updates the status text. Habilita_Campo receives 1 where editing
  ''' is allowed and 2 where it is not.
  ''' </summary>
  Private Sub Controla_Botoes(ByVal Comando As Byte)

    Try
      frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
      Application.DoEvents()
      'Caso Não Tenha Permisão Para UPDATE, Deixa Tela Como Somente Leitura.

      If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
        Habilita_Campo(2, Me)
        btn_Novo.Enabled = False
        btn_Salvar.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False

      Else

        Select Case Comando
          Case 1  'Novo
            If TbPermissoes.Fields("X_INCLUIR").Value = True Then
              Habilita_Campo(1, Me)
              btn_Salvar.Enabled = True
              btn_Excluir.Enabled = True
            Else
              Habilita_Campo(2, Me)
              btn_Salvar.Enabled = False
              btn_Excluir.Enabled = False
            End If
            ' Both vectors go back to one element, so the first Controla_Botoes(4) after this new
            ' record is saved writes no log entry.
            ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)
            btn_Novo.Enabled = False
            btn_Editar.Enabled = False
            btn_Cancelar.Enabled = True
            ' This only shows a suggested code. Gravar decides between insert and update from
            ' lbl_Cod, and it takes the real key from Busca_Identity after the insert.
            txtCodigo.Text = Busca_MaxItem("CD_TIPO_ACESSO", "TBL_TIPO_ACESSOS", "")
            frm_Principal.ErrorProvider.Clear()

          ' Without X_ALTERAR, nothing changes here, and the buttons keep the state
          ' Controla_Botoes(4) left.
          Case 3  'Alterar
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

          ' This is the state after a record is loaded: fields locked, Salvar, Excluir and
          ' Cancelar disabled, and Novo and Editar enabled by permission.
          Case 4  'Pesquisar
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
            'Rotinas para Log de Alteração
            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
            If Vetor_Dados_Anterior.Length > 1 Then
              Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_ACESSOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
            End If
            Vetor_Dados_Anterior = Vetor_Dados_Atual
        End Select

      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' A report needs a saved code. An unsaved record is saved first, and the report is abandoned if
  ''' that does not produce a code.
  ''' </summary>
  Private Sub Relatorio()
    Try

      If Not IsNumeric(lbl_Cod.Text) Then
        Gravar(0)
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
      Else
        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
          ' A disabled Editar marks the form as being in new or edit mode, because Controla_Botoes
          ' disables it in cases 1 and 3.
          If Not btn_Editar.Enabled Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
              Gravar(0)
            End If
          End If
        End If
      End If

      frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
      Application.DoEvents()

      Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

      ' This formula limits the report to the current record. Example: lbl_Cod "12" gives
      ' "{TBL_TIPO_ACESSOS.CD_TIPO_ACESSO} = 12".
      Ds_Formula_Relatorio = "{TBL_TIPO_ACESSOS.CD_TIPO_ACESSO} = " & lbl_Cod.Text

      Centra_Relatorio("rel_tipo_acessos.lay", "RELAÇÃO DE TIPO_ACESSOS CADASTRADOS.",
                       "Relatório de Tipo de Acessos Cadastrados", Nothing, "", 0)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub Alterar()
    Try

      ' Editar is enabled only by Controla_Botoes(4) with X_ALTERAR, so this check keeps the
      ' Editar shortcut from bypassing permissions.
      If Not btn_Editar.Enabled Then Exit Sub

      Controla_Botoes(3)

      If txtTipoAcesso.Enabled Then txtTipoAcesso.Focus()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' For a saved record, this reloads it from the database and discards on-screen edits. For an
  ''' unsaved one, it clears the form and re-enters new-record mode.
  ''' </summary>
  Private Sub Cancelar()
    Try
      If IsNumeric(lbl_Cod.Text) Then
        Codigo_Pesquisado = lbl_Cod.Text
        Localizar()
      Else
        Type_Cast(Me)
        Controla_Botoes(1)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub Excluir()
    Try

      ' Excluir is enabled only in new or edit mode with the right permission, so the Excluir
      ' shortcut obeys the same rule.
      If Not btn_Excluir.Enabled Then Exit Sub

      frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
      Application.DoEvents()

      If IsNumeric(lbl_Cod.Text) Then
        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox("Confirma Exclusão do Tipo de acesso : " & txtTipoAcesso.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        Loading_Inicia(False)
        Deleta_Dados("TBL_TIPO_ACESSOS", "(CD_TIPO_ACESSO = " & lbl_Cod.Text & ")")
      Else
        If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
      End If

      ' Novo(2) skips the save prompt and closes TbTipoAcesso, so the recordset no longer points
      ' at the deleted row.
      Novo(2)

      If txtTipoAcesso.Enabled Then txtTipoAcesso.Focus()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Validates the required name, then inserts or updates through TbTipoAcesso. On success it
  ''' reloads the record through Localizar.
  ''' </summary>
  Private Sub Gravar(ByVal Comando As Byte)
    Try

      If Not btn_Salvar.Enabled Then Exit Sub

      ' Tabbing out of the current field lets its Validating handler set or clear the
      ' ErrorProvider before the checks below. The DoEvents call gives the queued key time to be
      ' processed.
      SendKeys.Send("{TAB}")

      'SEÇÃO DE VERIFICAÇÃO DOS ERROS
      frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
      Application.DoEvents()

      ' This check is repeated from Validating because that handler exits early when the text is
      ' unchanged from txt_DescCampo. A blank name left untouched would otherwise pass.
      If Trim(txtTipoAcesso.Text) = "" Then
        Provider_Erro(frm_Principal.ErrorProvider, txtTipoAcesso, "Nome do Tipo de Acesso é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      End If

      ' An error set on any control blocks the save, not only the name field.
      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
      Application.DoEvents()
      'SEÇÃO DE GRAVAÇÃO DO REGISTRO

      Loading_Inicia(False)

      With TbTipoAcesso
        Dim Tabela As String = ""

        ' The recordset is closed on the first save and after Novo(2). The filter on code 0 opens
        ' the table's columns so that AddNew has a structure to add to.
        If .State = ADODB.ObjectStateEnum.adStateClosed Then
          Tabela = "SELECT * FROM DBO.TBL_TIPO_ACESSOS WHERE (CD_TIPO_ACESSO = 0)"
          .Open(Tabela, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
          Tabela = String.Empty
        End If

        ' Only an insert sets the creator and the creation date. Both insert and update set the
        ' fields below.
        If Not IsNumeric(lbl_Cod.Text) Then
          .AddNew()
          .Fields("CD_USUARIO").Value = Codigo_Usuario
          .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
        End If

        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
        .Fields("DS_TIPO_ACESSO").Value = txtTipoAcesso.Text
        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

        .Update()

      End With

      frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

      If Not IsNumeric(lbl_Cod.Text) Then
        ' After an insert, the new key is read back so that Localizar can reload the row just
        ' written.
        lbl_Cod.Text = Busca_Identity("TBL_TIPO_ACESSOS")
      End If

      Codigo_Pesquisado = lbl_Cod.Text
      Localizar()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      ' The pending edit is undone only when the recordset is open (State 1) and positioned on a
      ' record. Otherwise CancelUpdate itself would fail.
      If TbTipoAcesso.State = 1 AndAlso Not TbTipoAcesso.BOF AndAlso Not TbTipoAcesso.EOF Then TbTipoAcesso.CancelUpdate()
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Codigo_Pesquisado is the input here, and 0 means nothing was selected. It is reset to 0 after
  ''' the query, so a stale code cannot trigger another load.
  ''' </summary>
  Private Sub Localizar()

    Try
      If Codigo_Pesquisado = 0 Then Exit Sub
      Type_Cast(Me)
      frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
      Application.DoEvents()

      Loading_Inicia(False)

      With TbTipoAcesso
        Dim Tabela As String = ""

        ' ADO does not allow Open on a recordset that is already open, so the previous row is
        ' closed first.
        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

        Tabela = "SELECT * FROM DBO.TBL_TIPO_ACESSOS WHERE (CD_TIPO_ACESSO = " & Codigo_Pesquisado & ")"

        .Open(Tabela, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        Codigo_Pesquisado = 0
        Tabela = String.Empty

        ' Each field is copied only when it holds a usable value, so NULL columns leave the
        ' cleared controls as they are.
        If IsNumeric(.Fields.Item("CD_TIPO_ACESSO").Value) Then lbl_Cod.Text = .Fields("CD_TIPO_ACESSO").Value
        If IsNumeric(.Fields.Item("CD_TIPO_ACESSO").Value) Then txtCodigo.Text = .Fields("CD_TIPO_ACESSO").Value
        If Not IsDBNull(.Fields.Item("DS_TIPO_ACESSO").Value) Then txtTipoAcesso.Text = .Fields("DS_TIPO_ACESSO").Value
        If IsDate(.Fields.Item("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
        If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

        frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
        Application.DoEvents()

        'SEÇÃO DA BUSCA DOS DADOS DOS RELACIONAMENTOS

      End With
      'FIM DA BUSCA DE DADOS DOS RELACIONAMENTOS
      If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

      ' Case 4 sets view mode and records the change-log snapshot for the row just loaded.
      Controla_Botoes(4)

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Comando 0 is a user request: it respects btn_Novo and offers to save when in edit mode.
  ''' Comando 2 comes from Excluir and closes the recordset without asking.
  ''' </summary>
  Private Sub Novo(ByVal Comando As Byte)

    Try
      frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
      Application.DoEvents()
      If Comando = 0 Then
        If Not btn_Novo.Enabled Then Exit Sub
        If Not btn_Editar.Enabled Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
        End If
      End If
      If Comando = 2 Then If TbTipoAcesso.State = ADODB.ObjectStateEnum.adStateOpen Then TbTipoAcesso.Close()
      Type_Cast(Me)
      Controla_Botoes(1)

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Releases both recordsets when the form closes, closing each one first only if it is open.
  ''' </summary>
  Private Sub frm_TIPO_ACESSOs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    Try
      If TbTipoAcesso.State = ADODB.ObjectStateEnum.adStateOpen Then TbTipoAcesso.Close()
      TbTipoAcesso = Nothing
      If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
      TbPermissoes = Nothing
      Libera_Form(Me)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' The prompt appears only when the user may alter and the form is in new or edit mode.
  ''' </summary>
  Private Sub frm_TIPO_ACESSOs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      If TbPermissoes.Fields("X_Alterar").Value = True Then
        If Not btn_Editar.Enabled Then
          ' The sum AbortRetryIgnore (2) + OkCancel (1) = 3 gives a Yes/No/Cancel box.
          ' DefaultButton3 makes Cancel the default.
          Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
            Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
            Case MsgBoxResult.Yes : Gravar(0)
            Case MsgBoxResult.No
              frm_Principal.ErrorProvider.Clear()
              If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
            Case Else : GoTo Final
          End Select
        End If
Final:
        ' After Yes, a save that failed validation leaves errors and the close is cancelled. After
        ' No, the errors were cleared, so the form can close.
        e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Every toolbar action ends up here through its shortcut key. Each branch fires only when Shift
  ''' is not held.
  ''' </summary>
  Private Sub frm_TIPO_ACESSOs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    Try
      If e.KeyCode = Cd_Novo And e.Shift = 0 Then
        e.Handled = False
        Novo(0)
        If txtTipoAcesso.Enabled Then txtTipoAcesso.Focus()
      ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
        e.Handled = False
        Gravar(0)
      ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
        e.Handled = False
        ' Before a search during editing of an existing record, the user may save (default No) or
        ' drop the pending errors.
        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
          If Not btn_Editar.Enabled Then
            If Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_ACESSOS", "CD_TIPO_ACESSO", 0) = True Then
              If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
              Else
                frm_Principal.ErrorProvider.Clear()
              End If
            End If
          End If
        End If
        ' Remaining validation errors abort the search, so the search form cannot replace a record
        ' that is still invalid.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPadrao, "frm_TipoAcesso", False, False)
        ' Loads whatever code the search left in Codigo_Pesquisado. It does nothing if that code
        ' is 0.
        Localizar()
      ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
        e.Handled = False
        Relatorio()
      ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
        e.Handled = False
        Alterar()
      ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
        e.Handled = False
        Excluir()
      ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
        e.Handled = False
        If txtTipoAcesso.Enabled Then txtTipoAcesso.Focus()
        Cancelar()
      ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
        e.Handled = False
        Informacao_Tabelas(Me, "TBL_TIPO_ACESSOS", "")
      ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
        e.Handled = False
        Me.Close()
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_TIPO_ACESSOs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    Try
      Enter_Tab(Me, e)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Permissions are loaded first because Novo(0) and Controla_Botoes read TbPermissoes. The
  ''' connection and the client cursor are set before any Open in Localizar or Gravar.
  ''' </summary>
  Private Sub frm_TipoAcesso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Get_Permissao_Usuario(TbPermissoes, Me)
      Dicas_BarraMenu(Me, bar_Menu)
      Carrega_Imagens()
      Carrega_Configuracoes_Formulario(Me)
      Cria_TxtFoco(Me)
      With TbTipoAcesso
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
      End With
      Novo(0)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txtTipoAcesso_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoAcesso.GotFocus
    ComFocus(Me, txtTipoAcesso, "Nome do Tipo de Acesso.", 0)
  End Sub

  Private Sub txtTipoAcesso_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoAcesso.LostFocus
    SemFocus(Me, txtTipoAcesso, 1)
  End Sub

  Private Sub txtTipoAcesso_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoAcesso.KeyPress
    e.KeyChar = Letras(e.KeyChar, False)
  End Sub

  Private Sub txtTipoAcesso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTipoAcesso.Validating
    Try
      ' Unchanged text skips validation, and txt_DescCampo is refreshed from the active control by
      ' Localizar.
      If txtTipoAcesso.Text = txt_DescCampo Then Exit Sub
      If Trim(txtTipoAcesso.Text) = "" Then
        Provider_Erro(frm_Principal.ErrorProvider, txtTipoAcesso, "O Nome do Tipo de Acesso é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Exit Sub
      Else
        ' An empty message removes the error icon from this field.
        Provider_Erro(frm_Principal.ErrorProvider, txtTipoAcesso, "", ErrorIconAlignment.MiddleLeft)
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Sending the mapped key routes the click through KeyDown, so clicks and shortcuts share one
  ''' path. Example: if the description is "F2", the text sent is "{F2}".
  ''' </summary>
  Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
    Try
      ' frm_Chamou is set before the key, so the search form can see which form called it.
      frm_Chamou = Me.Name
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Tipo_Acesso_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    Try
      ' When another form opens this one with frm_Nome "CHAMOU_CADASTRO" and a positive code, that
      ' record is loaded as soon as the form appears.
      Select Case frm_Nome
        Case "CHAMOU_CADASTRO"
          If Codigo_Pesquisado > 0 Then
            Localizar()
          End If
      End Select
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
    ' Change history exists only for a saved record, so nothing opens until lbl_Cod holds a code.
    If IsNumeric(lbl_Cod.Text) Then
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End If
  End Sub

#Region "Campos Auxiliares - Codigo"

  Private Sub txt_Codigo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtCodigo.GotFocus
    ComFocus(Me, txtCodigo, "Código para Pesquisar.", 0)
  End Sub

  Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
    ' The key's character code goes through Numeros and is converted back to the character that is
    ' kept.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_Codigo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtCodigo.LostFocus
    SemFocus(Me, txtCodigo, 1)
  End Sub

  ''' <summary>
  ''' A typed code is used only to look up a record. A match loads it through Localizar, and no
  ''' match clears the form and starts a new record.
  ''' </summary>
  Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
    Try
      If txtCodigo.Text = txt_DescCampo Then Exit Sub
      If IsNumeric(txtCodigo.Text) Then
        Dim Tbl_Pesquisa As New ADODB.Recordset
        Dim Tabela As String
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
        Application.DoEvents()

        With Tbl_Pesquisa
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient
          Tabela = "SELECT CD_TIPO_ACESSO FROM DBO.TBL_TIPO_ACESSOS WHERE (CD_TIPO_ACESSO = " & txtCodigo.Text & ")"
          Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tbl_Pesquisa, Tabela)
          Tabela = String.Empty
          ' RecordCount is reliable here because the cursor is client-side.
          If .RecordCount > 0 Then
            Codigo_Pesquisado = .Fields("CD_TIPO_ACESSO").Value : Localizar()
          Else
            MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            If txtTipoAcesso.Enabled Then txtTipoAcesso.Focus()
            txtCodigo.Text = ""
            txtTipoAcesso.Text = ""
            ' Novo(0) still respects btn_Novo and may offer to save if the form was in edit mode.
            Novo(0)
          End If
          ' The lookup recordset is local and is closed on both paths. An error before this point
          ' leaves it to the Catch.
          .Close()
          Tbl_Pesquisa = Nothing
        End With
      End If
      frm_Principal.st_Status.Text = "Pronto."
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

#End Region

End Class
