' Edits one row of TBL_CONFIGURACOES_EDOC_RELATORIOS: an e-Doc URL, an optional branch code
' (Filial) and six suggested-category texts. Toolbar buttons do not act directly; they send their
' shortcut key, and the form's KeyDown handler dispatches to Novo, Gravar, Localizar, Alterar,
' Cancelar or Excluir. All reads and writes share the TbConfiguracao_Mivorio recordset. Localizar
' opens it on the row whose CD_ID equals the global Codigo_Pesquisado, Gravar writes through it,
' and FormClosed closes it. A disabled btn_Editar marks edit or new mode, which the close, search
' and new paths test before offering to save. After each load or save, Controla_Botoes(4) takes a
' snapshot of the screen values and compares it with the previous one.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Language


Public Class frm_Configuracoes_Mivorio_EDoc_Relatorios

    ''' <summary>
    ''' Snapshot of the screen values from Carrega_Vetor_Dados_Tela, refreshed on every
    ''' Controla_Botoes(4). A one-element array stands for "no snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous load or save. It is passed with the current one to
    ''' Grava_Vetor_Dados_Tela only when its Length exceeds 1. Controla_Botoes(1) shrinks both
    ''' arrays back to one element, so the first load after a new record only stores a snapshot.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' The one recordset the form reads and writes through. State 1 means open and 0 means closed
    ''' (ADO adStateOpen/adStateClosed), and every open, close and write path checks this value
    ''' first.
    ''' </summary>
    Dim TbConfiguracao_Mivorio As New ADODB.Recordset

#Region "Form"
    ''' <summary>
    ''' Closes the recordset only when it is open, since ADO raises an error on Close of a closed
    ''' recordset, then drops the reference and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Configuracoes_Mivorio_EDoc_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Fecha RecordSets
            If TbConfiguracao_Mivorio.State = 1 Then TbConfiguracao_Mivorio.Close()
            TbConfiguracao_Mivorio = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A disabled btn_Editar means the record is being edited or is new, so closing asks what to do
    ''' with it. Yes saves through Gravar(0), Cancel keeps the form open, and No clears the error
    ''' markers and disposes the form when the MDI parent is shutting down. After Yes or No,
    ''' e.Cancel is taken from Verifica_ErrorProvider, so a save that left a field marked invalid
    ''' keeps the form open.
    ''' </summary>
    Private Sub frm_Configuracoes_Mivorio_EDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not btn_Editar.Enabled Then
                'Apos Confirmar, Desabilta Botões [Salvar] e Cancelar Habilita [Editar] 
                Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                    Case MsgBoxResult.Yes
                        Call Gravar(0)
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        Exit Sub
                    Case MsgBoxResult.No
                        Call frm_Principal.ErrorProvider.Clear()
                        'Destroi o Formulario da Memoria se Nao Salvar.
                        If (e.CloseReason = CloseReason.MdiFormClosing) Then Me.Dispose()
                End Select
            End If
            ' Verifica se Tem ErrorProvider Aberto...
            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's shortcut keys, which the toolbar buttons also reach
    ''' through SendKeys. Each Cd_ code is matched only without Shift, and each branch exits after
    ''' one action, so a key triggers at most one command.
    ''' </summary>
    Private Sub frm_Configuracoes_Mivorio_EDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then ' Botao (Ctrl + S) Salvar
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            ' Search path. While editing a record whose code exists in the table, the user is
            ' first offered a save, and a No clears the markers. Any marker still open aborts the
            ' search. frm_Nome tells the search form which form called it.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If Not btn_Editar.Enabled AndAlso Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_EDOC_RELATORIOS", "CD_ID") Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    Else
                        Call frm_Principal.ErrorProvider.Clear()
                    End If
                End If
                ' Verifica se Tem ErrorProvider Aberto...
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Configuracoes_Mivorio_EDoc_Relatorios")
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            ' Opens the table information viewer for TBL_CONFIGURACOES_EDOC_RELATORIOS.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_EDOC_RELATORIOS", "TBL_CONFIGURACOES_EDOC_RELATORIOS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Mivorio_EDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Configuracoes_Mivorio_EDoc_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The recordset must get CnBanco and a client-side cursor (3 = adUseClient) before Localizar
    ''' runs. Localizar opens it without passing a connection, and a client cursor gives the real
    ''' RecordCount that Localizar and Gravar depend on.
    ''' </summary>
    Private Sub frm_Configuracoes_Mivorio_EDoc_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'Seta Conexão do Banco nas RecordSets
            TbConfiguracao_Mivorio.ActiveConnection = CnBanco
            TbConfiguracao_Mivorio.CursorLocation = 3
            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region


#Region "Menu Principal"

    ''' <summary>
    ''' Each toolbar button sends the key text from Busca_Descricao_Tecla wrapped in braces, so the
    ''' action runs through KeyDown with the same mode checks as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Usuario_TextChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The change history is only available for a saved record, that is, one with a numeric code.
    ''' frm_Nome tells the log search form which screen called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

#End Region


#Region "Mivorio Edoc - url"

    Private Sub txt_Url_GotFocus(sender As Object, e As EventArgs) Handles txt_Url.GotFocus
        ' ComFocus receives the hint text shown while the field has focus, and SemFocus undoes the
        ' focus styling when it is left.
        Call ComFocus(Me, txt_Url, "Endereço Http Mivorio e-Doc.", 0)
    End Sub

    Private Sub txt_Url_LostFocus(sender As Object, e As EventArgs) Handles txt_Url.LostFocus
        Call SemFocus(Me, txt_Url, 1)
    End Sub

    ''' <summary>
    ''' The URL is mandatory. If the text still equals txt_DescCampo, which Localizar sets to the
    ''' focused control's loaded text, no marker is set or cleared. Otherwise a blank value sets a
    ''' marker and any other value clears it with an empty message. Gravar later refuses to save
    ''' while any marker remains.
    ''' </summary>
    Private Sub txt_Url_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Url.Validating
        Try
            If txt_Url.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Url.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Url, "Endereço Http é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Url, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Filial"

    Private Sub txtFilial_GotFocus(sender As Object, e As EventArgs) Handles txtFilial.GotFocus
        Call ComFocus(Me, txtFilial, "Código da Filial.", 1)
    End Sub

    Private Sub txtFilial_LostFocus(sender As Object, e As EventArgs) Handles txtFilial.LostFocus
        Call SemFocus(Me, txtFilial, 1)
    End Sub

    ''' <summary>
    ''' Every typed character goes through Numeros by its character code, and the returned code
    ''' replaces the keystroke. This is how non-digit input is filtered here.
    ''' </summary>
    Private Sub txtFilial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A numeric branch code must exist in TBL_EMPRESAS_FILIAIS for the current Codigo_Empresa. An
    ''' unknown code sets a marker and e.Cancel keeps focus in the box. A known code shows DS_FILIAL
    ''' and clears the marker. Non-numeric text, including empty, just clears the description, so
    ''' leaving the branch blank is allowed.
    ''' </summary>
    Private Sub txtFilial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFilial.Validating
        Try
            If txtFilial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txtFilial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()
                Dim TbEmpresaFiliais As New ADODB.Recordset
                Dim Sql As String = ""
                TbEmpresaFiliais.ActiveConnection = CnBanco
                ' A client-side cursor is needed because a server-side forward cursor reports
                ' RecordCount as -1, which would defeat the zero-row check below.
                TbEmpresaFiliais.CursorLocation = 3
                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txtFilial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresaFiliais, Sql)
                Sql = String.Empty
                If TbEmpresaFiliais.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtFilial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbEmpresaFiliais.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtFilial, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The lookup recordset is local, so it is closed here on both the found and
                ' not-found paths.
                TbEmpresaFiliais.Close()
                TbEmpresaFiliais = Nothing
            Else
                lbl_Filial.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtFilial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFilial.KeyDown
        Try
            ' The field-search key in the branch box opens the same branch picker as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click
        Try
            ' Mid keeps the first 14 characters of the form name, "frm_Configurac", as the caller
            ' tag for the branch search form.
            frm_Nome = Mid(Me.Name, 1, 14)
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Configuracoes_Mivorio_EDoc_Relatorio")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region


#Region "Controle de Formulario"
    ''' <summary>
    ''' Images are taken by index from the main form's shared list. An index outside that list
    ''' throws, and every button after the failing line is left without an image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Mode switch. 1 (new) unlocks the fields, resets both snapshots and clears markers. 3 (edit)
    ''' unlocks the fields but keeps the snapshot from the last load, so the next save can be
    ''' compared against it. 4 (after a load or save) locks the fields and records a new snapshot.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            ' Comando = 1 Novo
            ' Comando = 3 Editar
            ' Comando = 4 Cancelar / Gravar
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            Select Case Comando
                Case 1 ' Novo
                    ' Caixas de Texto
                    Call Habilita_Campo(1, Me)
                    ' Botões do Menu Principal
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    Call frm_Principal.ErrorProvider.Clear()
                Case 3 ' Editar / Cancelar 
                    ' Caixas de Texto
                    Call Habilita_Campo(1, Me)
                    ' Botões do Menu Principal
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                Case 4 ' Salvar, Excluir, Imprimir, Historico
                    ' Caixas de Texto
                    Call Habilita_Campo(2, Me)
                    ' Botões do Menu Principal
                    btn_Editar.Enabled = True
                    btn_Salvar.Enabled = False
                    btn_Cancelar.Enabled = False
                    Call frm_Principal.ErrorProvider.Clear()
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    ' Mode 4 stops here without taking a snapshot when Busca_Campo_Tabela returns
                    ' no numeric CD_ID, such as when the table is still empty.
                    Dim Codigo_Buscar As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ID", "TBL_CONFIGURACOES_EDOC_RELATORIOS")
                    If Not IsNumeric(Codigo_Buscar) Then Exit Sub
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' Example: the first load finds Anterior with length 1, so it only stores the
                    ' current values. After an edit and save, Localizar runs mode 4 again,
                    ' Anterior now holds the earlier load, and both arrays go to
                    ' Grava_Vetor_Dados_Tela for the changed record.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_EDOC_RELATORIOS", Codigo_Buscar, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Edit is only entered from view mode, that is, while btn_Editar is enabled. Calling it twice
    ''' in a row does nothing the second time.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub
            Call Controla_Botoes(3)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, cancelling reloads it from the database through Codigo_Pesquisado, which
    ''' discards unsaved edits. For an unsaved new record, the form is reset and stays in new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, deletion needs a Yes (No is the default button) and removes the row by
    ''' CD_ID. For an unsaved record, the prompt only confirms discarding it. Both paths end in
    ''' Novo(2), which closes the recordset and leaves the form ready for a new entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONFIGURACOES_EDOC_RELATORIOS", "(CD_ID = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Call Novo(2)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Saving is only possible in edit or new mode. The method validates, writes all fields through
    ''' the shared recordset, then reloads the stored row so the screen and snapshots reflect what
    ''' was saved.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub
            ' The TAB moves focus off the current control so its Validating handler runs, and the
            ' DoEvents below lets it be processed before the markers are checked.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Trim(txt_Url.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Url, "Endereço Http é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Any field still marked invalid, including a blank URL just flagged above, blocks the
            ' save and moves focus to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim SQL As String = ""
            ' When the recordset is closed, as after Novo(2), an empty result for CD_ID = 0 is
            ' opened only to get the table structure for AddNew. The pessimistic lock keeps the
            ' row locked while it is being edited.
            If TbConfiguracao_Mivorio.State = 0 Then
                SQL = "SELECT * FROM DBO.TBL_CONFIGURACOES_EDOC_RELATORIOS WHERE (CD_ID = 0)"
                TbConfiguracao_Mivorio.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                SQL = String.Empty
            End If
            ' A non-numeric code label means a new record, so a row is added and the creator and
            ' creation time are set once. Otherwise the row that Localizar left current is edited
            ' in place.
            If Not IsNumeric(lbl_Cod.Text) Then
                TbConfiguracao_Mivorio.AddNew()
                TbConfiguracao_Mivorio.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbConfiguracao_Mivorio.Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor()
            End If
            Dim cripto As New Cryptografia()
            ' The last-update user and the server time are written on every save, both for new and
            ' edited rows.
            TbConfiguracao_Mivorio.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbConfiguracao_Mivorio.Fields("DS_URL").Value = txt_Url.Text
            TbConfiguracao_Mivorio.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()

            'Faturamento       DS_SUGESTAO_CATEGORIA_FATURAMENTO
            'Financeiro        DS_SUGESTAO_CATEGORIA_FINANCEIRO
            'Estoque           DS_SUGESTAO_CATEGORIA_ESTOQUE
            'Compras           DS_SUGESTAO_CATEGORIA_COMPRAS 
            'Contabilidade     DS_SUGESTAO_CATEGORIA_CONTABILIDADE
            'Nfe               DS_SUGESTAO_CATEGORIA_NFE 
            If Not String.IsNullOrWhiteSpace(txtCatFaturamento.Text) Then
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FATURAMENTO").Value = txtCatFaturamento.Text
            Else
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FATURAMENTO").Value = DBNull.Value
            End If

            ' Each category follows the same rule: blank or whitespace-only text is stored as NULL
            ' rather than as an empty string. For example, "  " in a category box becomes NULL.
            If Not String.IsNullOrWhiteSpace(txtCatFinanceiro.Text) Then
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FINANCEIRO").Value = txtCatFinanceiro.Text
            Else
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FINANCEIRO").Value = DBNull.Value
            End If

            If Not String.IsNullOrWhiteSpace(txtCatEstoque.Text) Then
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_ESTOQUE").Value = txtCatEstoque.Text
            Else
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_ESTOQUE").Value = DBNull.Value
            End If

            If Not String.IsNullOrWhiteSpace(txtCatCompras.Text) Then
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_COMPRAS").Value = txtCatCompras.Text
            Else
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_COMPRAS").Value = DBNull.Value
            End If

            If Not String.IsNullOrWhiteSpace(txtCatContabilidade.Text) Then
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_CONTABILIDADE").Value = txtCatContabilidade.Text
            Else
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_CONTABILIDADE").Value = DBNull.Value
            End If

            If Not String.IsNullOrWhiteSpace(txtCatNFe.Text) Then
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_NFE").Value = txtCatNFe.Text
            Else
                TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_NFE").Value = DBNull.Value
            End If

            If IsNumeric(txtFilial.Text) Then TbConfiguracao_Mivorio.Fields("CD_FILIAL").Value = txtFilial.Text Else TbConfiguracao_Mivorio.Fields("CD_FILIAL").Value = DBNull.Value
            ' CD_FILIAL is written when the field is numeric. A blank Filial clears a branch
            ' already stored on an edited row.
            TbConfiguracao_Mivorio.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row gets its code from Busca_Identity. Codigo_Pesquisado then points Localizar
            ' at the row, which redisplays it and runs Controla_Botoes(4).
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_EDOC_RELATORIOS")
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, pending changes are undone only when the recordset is open and
            ' positioned on a record. Otherwise CancelUpdate would itself raise an error inside
            ' the handler.
            If TbConfiguracao_Mivorio.State = 1 AndAlso Not TbConfiguracao_Mivorio.BOF AndAlso Not TbConfiguracao_Mivorio.EOF Then TbConfiguracao_Mivorio.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the row whose CD_ID equals Codigo_Pesquisado, shows it, and switches to view mode.
    ''' Codigo_Pesquisado is reset to 0 right after the open, so a later call that does not set it
    ''' asks for CD_ID = 0. With no matching row, it exits before Controla_Botoes and the screen is
    ''' not filled.
    ''' </summary>
    Private Sub Localizar()
        Try
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim SQL As String = ""
            ' Closing first lets the same recordset object be reopened with the new query.
            If TbConfiguracao_Mivorio.State = 1 Then TbConfiguracao_Mivorio.Close()
            SQL = String.Format("SELECT * FROM DBO.TBL_CONFIGURACOES_EDOC_RELATORIOS WHERE (CD_ID = {0})", Codigo_Pesquisado)
            TbConfiguracao_Mivorio.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Codigo_Pesquisado = 0
            SQL = String.Empty
            If TbConfiguracao_Mivorio.RecordCount <= 0 Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            'Exibe os Dados
            Dim cripto As New Cryptografia()

            ' Each column is copied only when it holds a value of the expected kind. A NULL column
            ' leaves the control's current text unchanged.
            If IsNumeric(TbConfiguracao_Mivorio.Fields("CD_ID").Value) Then lbl_Cod.Text = TbConfiguracao_Mivorio.Fields("CD_ID").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_URL").Value) = False Then txt_Url.Text = TbConfiguracao_Mivorio.Fields("DS_URL").Value
            If IsDate(TbConfiguracao_Mivorio.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbConfiguracao_Mivorio.Fields("DT_CADASTRO").Value
            If IsDate(TbConfiguracao_Mivorio.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbConfiguracao_Mivorio.Fields("DT_ATUALIZACAO").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("CD_FILIAL").Value) = False Then txtFilial.Text = TbConfiguracao_Mivorio.Fields("CD_FILIAL").Value
            'Faturamento       DS_SUGESTAO_CATEGORIA_FATURAMENTO
            'Financeiro        DS_SUGESTAO_CATEGORIA_FINANCEIRO
            'Estoque           DS_SUGESTAO_CATEGORIA_ESTOQUE
            'Compras           DS_SUGESTAO_CATEGORIA_COMPRAS 
            'Contabilidade     DS_SUGESTAO_CATEGORIA_CONTABILIDADE
            'Nfe               DS_SUGESTAO_CATEGORIA_NFE 

            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FATURAMENTO").Value) = False Then txtCatFaturamento.Text = TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FATURAMENTO").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FINANCEIRO").Value) = False Then txtCatFinanceiro.Text = TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_FINANCEIRO").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_ESTOQUE").Value) = False Then txtCatEstoque.Text = TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_ESTOQUE").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_COMPRAS").Value) = False Then txtCatCompras.Text = TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_COMPRAS").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_CONTABILIDADE").Value) = False Then txtCatContabilidade.Text = TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_CONTABILIDADE").Value
            If IsDBNull(TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_NFE").Value) = False Then txtCatNFe.Text = TbConfiguracao_Mivorio.Fields("DS_SUGESTAO_CATEGORIA_NFE").Value

            If IsNumeric(txtFilial.Text) Then
                ' Fills the branch description from TBL_EMPRESAS_FILIAIS when the loaded branch
                ' code is numeric.
                lbl_Filial.Text = retornarValorConsulta(Of String)($"SELECT DS_FILIAL FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {txtFilial.Text}")
            End If
            ' Stores the focused control's loaded text as txt_DescCampo, the value the Validating
            ' handlers compare against to detect an unchanged field.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Mode 4 locks the fields and records the snapshot taken after this load.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 (the new-record key) offers to save an edit in progress first. Comando 2 (after a
    ''' delete) closes the recordset so the next Gravar reopens an empty set. Both then clear the
    ''' screen and enter new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 AndAlso Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
            If Comando = 2 AndAlso TbConfiguracao_Mivorio.State = 1 Then TbConfiguracao_Mivorio.Close()
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other toolbar buttons, this one does not go through KeyDown. It clears the fields
    ''' directly and enters new mode without Novo's save prompt, keeping the current code in
    ''' Codigo_Pesquisado and the recordset as it is.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        If IsNumeric(lbl_Cod.Text) Then Codigo_Pesquisado = lbl_Cod.Text

        limparCampos()
        Call Controla_Botoes(1)
    End Sub

    ''' <summary>
    ''' Clearing lbl_Cod is what makes Gravar treat the next save as a new row and call AddNew.
    ''' </summary>
    Private Sub limparCampos()
        lbl_Cod.Text = String.Empty
        txt_Url.Text = String.Empty
        txtFilial.Text = String.Empty
        lbl_Filial.Text = String.Empty

        txtCatCompras.Text = String.Empty
        txtCatContabilidade.Text = String.Empty
        txtCatEstoque.Text = String.Empty
        txtCatFinanceiro.Text = String.Empty
        txtCatFaturamento.Text = String.Empty
        txtCatNFe.Text = String.Empty
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' Records the caller in frm_Chamou before the search key reaches KeyDown.
        frm_Chamou = Me.Name
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
