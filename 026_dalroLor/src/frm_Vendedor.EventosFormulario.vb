' Form-level events of the seller screen. Load fetches the user's permissions into TbPermissoes,
' applies screen and company settings, binds TbClientes to CnBanco and starts a new record. Shown
' then loads a record when the form was opened with frm_Nome "CHAMOU_CADASTRO" and a positive
' Codigo_Pesquisado. KeyDown maps the configurable Cd_* key codes to the record routines.
' FormClosing offers to save while btn_Editar is disabled, and FormClosed releases both
' recordsets. TbPermissoes must be loaded before the closing and key handlers read its X_ALTERAR
' field.
Imports System.Reflection

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

    Private Sub frm_Vendedor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is ADO's open state, so only an open recordset is closed; both are then
            ' dropped.
            If TbClientes.State = 1 Then TbClientes.Close()
            TbClientes = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' The form is released only after its recordsets are.
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Vendedor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with change permission are asked to save or held by field errors; for
            ' other users the form always closes.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' The prompt appears only while btn_Editar is disabled.
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' After Yes, control still reaches the error check below, so a save
                            ' that leaves error icons still blocks the close.
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form disposes itself when the close comes from the MDI
                            ' parent closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Call MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Any error icon left on this form cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The shortcut keys of the record routines, as on the employee screen of the same shape.</summary>
    Private Sub frm_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only without Shift. e.Handled stays False, so the key still
            ' reaches the focused control.
            If CInt(e.KeyCode) = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Novo(0) prepares a blank record; the code box then gets focus if it is enabled.
                Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, the save prompt from closing is offered, but only when
                ' Verifica_Localizar accepts lbl_Cod against TBL_ENTIDADES. Here No is the
                ' default.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors still flagged on the form stop the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                ' The shared entity search is retitled for sellers; Localizar runs once it
                ' returns.
                frm_PesqEntidades.Text = "Pesquisa Vendedores"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

                Call Localizar()
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the code box before Cancelar runs.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_VENDEDORES")
                Exit Sub
            End If

            If CInt(e.KeyCode) = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing this way still passes through FormClosing and its save prompt.
                Call Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press is handed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Vendedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because FormClosing and KeyDown read TbPermissoes
            ' fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            Call Carrega_Configuracoes_Empresa()

            With TbClientes
                ' TbClientes gets the shared connection and a client-side cursor before any record
                ' is loaded.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The screen opens on a new, blank record.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Vendedor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Shown runs after Load has called Novo, so a record requested by the caller replaces
            ' the blank one. Any other frm_Nome leaves the form blank.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
