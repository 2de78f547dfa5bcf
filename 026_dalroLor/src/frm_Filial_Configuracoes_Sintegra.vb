''' <summary>
''' Edits the single settings row that each branch and company pair keeps in
''' TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA, with one combo box per register column. One shared
''' ADO recordset carries the data. Localizar reopens it and fills the boxes, Gravar writes each
''' box's SelectedIndex back to the open row or to a new one, and Novo and FormClosed close it. Load
''' must attach the connection and cursor location before the first Localizar. Buttons only send
''' shortcut keys, so every action passes through KeyDown. Controla_Botoes switches between read and
''' edit mode, and on entering read mode it compares screen snapshots.
''' </summary>
Public Class frm_Filial_Configuracoes_Sintegra

    ''' <summary>
    ''' Shared by Localizar, Gravar, Novo and FormClosed. State 1 (open) or 0 (closed) decides
    ''' whether Gravar has to open it itself.
    ''' </summary>
    Private TbUsuarios_Teclas As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots taken by Controla_Botoes(4). A length of 1 marks the placeholder left by
    ''' the declaration or by the ReDim in mode 1, and a longer array is a real baseline.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Images are picked by position in the main form's shared list. If one index is out of range,
    ''' the exception skips the assignments after it, so the later buttons get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 2 has no case here, so for it and any other unlisted value only the status text
    ''' changes.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '  Comando 1 - Novo
        '          2 - Gravar
        '          3 - Editar
        '          4 - Cancelar
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status label repaint before the slower work below runs.
            Application.DoEvents()
            Select Case Comando
                Case 1          'Novo
                    Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' Resetting both snapshots to placeholders means the next read-mode switch
                    ' records no comparison against data from a different row.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    frm_Principal.ErrorProvider.Clear()
                Case 3          'Editando
                    Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                Case 4          'Cancelando
                    Habilita_Campo(2, Me)
                    btn_Editar.Enabled = True
                    btn_Salvar.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    ' CD_ID of this branch's saved row is the key that Grava_Vetor_Dados_Tela
                    ' receives. When no row exists, the non-numeric result stops here, before any
                    ' snapshot is taken and before the status text is reset.
                    Dim CodigoSEQ As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                      Me.Name,
                                                      "CD_ID",
                                                      "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA",
                                                      "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa,
                                                      "",
                                                      "")
                    If Not IsNumeric(CodigoSEQ) Then
                        Exit Sub
                    End If
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' Example: the first Localizar finds only the placeholder (length 1), so
                    ' nothing is passed on and the screen becomes the baseline. After a save, the
                    ' next call passes both the new screen and that baseline.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA", CodigoSEQ, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current screen becomes the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        ' Rotina de Alteração de Registro.
        Try
            ' Editing only starts from read mode, where the edit button is enabled. This guard
            ' also blocks the shortcut key when the button is disabled.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            '
            '  Coloca no modo de edição.
            '
            Controla_Botoes(3)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' Reloading from the database discards the unsaved edits. With no saved row for this
            ' branch, the screen is cleared into entry mode instead.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                ' Localizar ends in Controla_Botoes(4), so cancelling also returns the screen to
                ' read mode.
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Controla_Botoes(4) runs with either Comando whenever Localizar finds the row afterwards.
    ''' With 0 it also runs once before the reload, comparing the saved screen against the old
    ''' baseline.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        '  Comando = 0 para gravar e sair
        ' Comando = 1 para gravar e permanecer
        Try
            ' Saving is allowed only in edit or entry mode.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Queues a Tab so focus leaves the active control. The DoEvents below lets it be
            ' processed before the boxes are read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            ' Loading_Fim is reached through the Localizar call at the end.
            Loading_Inicia(False)
            Dim Sql As String
            With TbUsuarios_Teclas
                ' After Localizar the recordset is already open on the branch's row, so it is
                ' edited in place. The recordset is opened here only when it is closed, for
                ' instance after Novo(2).
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA WHERE (CD_FILIAL = " & Codigo_Filial &
                            " AND (CD_EMPRESA = " & Codigo_Empresa & "))"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                ' Decides between insert and update. Example: a count of 0 calls AddNew, so the
                ' assignments below fill a new row. A count of 1 sends them to the recordset's
                ' current record.
                If CStr(Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA",
                            "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)) <= 0 Then
                    .AddNew()
                End If
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                ' Stored values are list positions, with -1 when nothing is selected. Reordering a
                ' box's items changes what every saved value means.
                .Fields("X_REGISTRO_50").Value = cmb_Registro_50.SelectedIndex
                .Fields("X_REGISTRO_51").Value = cmb_Registro_51.SelectedIndex
                .Fields("X_REGISTRO_53").Value = cmb_Registro_53.SelectedIndex
                .Fields("X_REGISTRO_54").Value = cmb_Registro_54.SelectedIndex
                .Fields("X_REGISTRO_55").Value = cmb_Registro_55.SelectedIndex
                .Fields("X_REGISTRO_60").Value = cmb_Registro_60.SelectedIndex
                .Fields("X_REGISTRO_61").Value = cmb_Registro_61.SelectedIndex
                .Fields("X_REGISTRO_61R").Value = cmb_Registro_61R.SelectedIndex
                .Fields("X_REGISTRO_70").Value = cmb_Registro_70.SelectedIndex
                .Fields("X_REGISTRO_74").Value = cmb_Registro_74.SelectedIndex
                .Fields("X_REGISTRO_74_CONSOLIDADO").Value = cmb_Registro_74_Consolidado.SelectedIndex
                .Fields("X_REGISTRO_76").Value = cmb_Registro_76.SelectedIndex
                .Fields("X_REGISTRO_85").Value = cmb_Registro_85.SelectedIndex
                .Fields("X_REGISTRO_86").Value = cmb_Registro_86.SelectedIndex
                .Fields("X_REGISTRO_60D").Value = cmb_Registro_60D.SelectedIndex
                .Fields("X_REGISTRO_60I").Value = cmb_Registro_60I.SelectedIndex
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Comando = 0 Then
                Controla_Botoes(4)
            End If
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Pending edits are discarded only when the recordset is open and positioned on a
            ' record, so CancelUpdate has a current row to act on.
            If TbUsuarios_Teclas.State = 1 AndAlso Not TbUsuarios_Teclas.BOF AndAlso Not TbUsuarios_Teclas.EOF Then TbUsuarios_Teclas.CancelUpdate()
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()

        ' Rotina de Localização
        Try
            ' Reopened on every call, so the boxes always reflect what the database currently
            ' holds for this branch and company.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim Sql As String
            With TbUsuarios_Teclas
                ' Closes any earlier open so the new query can be run on the same recordset
                ' object.
                If .State = 1 Then
                    .Close()
                End If
                Sql = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA WHERE (CD_FILIAL = " & Codigo_Filial &
                    " AND CD_EMPRESA = " & Codigo_Empresa & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Clears the shared searched-code value that the Shown handler tests before
                ' reloading.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' With no saved row, Novo(0) switches to entry mode. It first asks whether to save
                ' if the edit button is disabled.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Novo(0)
                    Exit Sub
                End If
                ' A NULL column makes Convert.ToInt32 throw. The handler below then leaves the
                ' remaining boxes unchanged and skips the switch to read mode.
                cmb_Registro_50.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_50").Value)
                cmb_Registro_51.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_51").Value)
                cmb_Registro_53.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_53").Value)
                cmb_Registro_54.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_54").Value)
                cmb_Registro_55.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_55").Value)
                cmb_Registro_60.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_60").Value)
                cmb_Registro_61.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_61").Value)
                cmb_Registro_61R.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_61R").Value)
                cmb_Registro_70.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_70").Value)
                cmb_Registro_74.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_74").Value)
                cmb_Registro_74_Consolidado.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_74_CONSOLIDADO").Value)
                cmb_Registro_76.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_76").Value)
                cmb_Registro_85.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_85").Value)
                cmb_Registro_86.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_86").Value)
                cmb_Registro_60D.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_60D").Value)
                cmb_Registro_60I.SelectedIndex = Convert.ToInt32(.Fields("X_REGISTRO_60I").Value)
            End With
            Loading_Fim(False)
            ' Returns to read mode and takes the screen snapshot of the loaded row.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        ' Rotina para Inclusão de Novo Registro em Branco na Tabela.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' With Comando 0, a disabled edit button means edits may be pending, so the user is
            ' offered a save first.
            If Comando = 0 Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        ' A successful Gravar(0) disables the save button through
                        ' Controla_Botoes(4). If it is still enabled, the save did not finish, and
                        ' the screen is not cleared.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            ' Comando 2 closes the recordset so the next Gravar reopens it with a fresh query.
            If Comando = 2 Then
                If TbUsuarios_Teclas.State = 1 Then
                    TbUsuarios_Teclas.Close()
                End If
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Filial_Configuracoes_Sintegra_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The recordset is closed only if it is open, and then released with the form.
            If TbUsuarios_Teclas.State = 1 Then
                TbUsuarios_Teclas.Close()
            End If
            TbUsuarios_Teclas = Nothing
            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for the action keys, which the toolbar buttons also use through SendKeys.
    ''' Each branch applies only when Shift is not held.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Sintegra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False          'Inicia Inserção de Novo Registro.
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False          'Grava Registro.
                ' Comando 0 saves and then returns the form to read mode.
                Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False          'Altera Registro.
                Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False          'Cancela Alteração.
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False          'Informações das Tabelas.
                Procedures.Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA", "SEL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_Sintegra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Filial_Configuracoes_Sintegra_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' The reload happens only when the form was opened with frm_Nome set to
            ' CHAMOU_CADASTRO and the shared code is still positive at this point.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Filial_Configuracoes_Sintegra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Menu hints, images and form settings are applied before any data is loaded.
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)
            With TbUsuarios_Teclas
                ' The connection and the client cursor location must be set before Localizar opens
                ' the recordset. A client-side cursor also makes RecordCount return the real row
                ' count that Localizar tests.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured Edit shortcut, wrapped in braces as SendKeys expects. The button and
    ''' the key then share one path through KeyDown and its guards.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern: the Save shortcut reaches Gravar(0) through KeyDown.
    ''' </summary>
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The Cancel shortcut reaches Cancelar through KeyDown.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the Help shortcut. KeyDown has no branch for it, so any handling happens outside this
    ''' form's key dispatcher.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The table information shortcut reaches Procedures.Informacao_Tabelas through KeyDown.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The exit shortcut closes the form through KeyDown, which then runs FormClosed.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only when a saved row exists. This form's name is written to the
    ''' shared frm_Nome before the log search form is shown.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SINTEGRA",
                       "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) > 0 Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
