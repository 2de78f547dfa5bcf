' Keyboard and toolbar handling for the issued-cheques screen. Each toolbar click is turned into
' its shortcut key with SendKeys, so commands from the toolbar and from the keyboard run through
' the one KeyDown dispatcher. A search first offers to save a record being edited, then opens
' Pesquisa_Cheques_Emitidos and loads the chosen cheque. Closing the form shuts the cheque
' recordset and the permission recordset read by the search command, then releases the form.
Imports System.Reflection

Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The search of the issued cheques (SEL_FINANCEIRO_CHEQUES_EMITIDOS) that Pesquisar opens; the
    ''' chosen code goes to Codigo_Pesquisado for Localizar.
    ''' </summary>
    Private Class Pesquisa_Cheques_Emitidos
        Inherits Pesquisa_Tabela
        Public Sub New()
            MyBase.New("Pesquisa de Cheques Emitidos", "SEL_FINANCEIRO_CHEQUES_EMITIDOS", "CD_LANCAMENTO", "DS_NOMINAL", "Codigo")
        End Sub
    End Class

    Private Sub frm_Financeiro_Cheques_Emitidos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only when it is open, because closing an ADO recordset that
            ' is already closed raises an error.
            If TbChequeEmitidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbChequeEmitidos.Close()
            TbChequeEmitidos = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Emitidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Any key pressed with Shift held is ignored, so shifted shortcuts never trigger a
            ' command.
            If e.Shift Then Exit Sub
            Select Case e.KeyCode
                Case Cd_Novo
                    Novo(0)
                    ' Focus moves to the entity field only if Novo has left it enabled.
                    If txt_Entidade.Enabled Then txt_Entidade.Focus()
                Case Cd_Salvar
                    Gravar(0)
                Case Cd_Pesquisar
                    ' An edited record is offered for saving before another one is loaded.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CHEQUES_EMITIDOS", "CD_LANCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                ' Answering No discards the pending error icons, so the error
                                ' check below lets the search go ahead.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                    ' Any error icon still on the form stops the search before another record is
                    ' loaded.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                    frm_Nome = Me.Name
                    Centra_Pesquisa(New Pesquisa_Cheques_Emitidos, "frm_Financeiro_Cheques_Emitidos", False, False)
                    Localizar()
                Case Cd_Imprimir
                    Relatorio()
                Case Cd_Editar
                    Alterar()
                Case Cd_Excluir
                    Excluir()
                Case Cd_Cancelar
                    ' Focus moves before Cancelar runs, while the entity field may still be
                    ' enabled.
                    If txt_Entidade.Enabled Then txt_Entidade.Focus()
                    Cancelar()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_EMITIDOS", "SEL_FINANCEIRO_CHEQUES_EMITIDOS")
                Case Cd_Sair
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Emitidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' The toolbar buttons send their shortcut key, so clicks and the keyboard share KeyDown.
    ''' </summary>
    Private Sub btn_Barra_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click, btn_Editar.Click, btn_Excluir.Click, btn_Pesquisar.Click, btn_Salvar.Click, btn_Cancelar.Click, btn_Ajuda.Click, btn_Informacao.Click, btn_Sair.Click
        Try
            Dim Tecla As Keys
            ' Select Case True takes the first case whose sender test holds.
            Select Case True
                Case sender Is btn_Novo : Tecla = Cd_Novo
                Case sender Is btn_Editar : Tecla = Cd_Editar
                Case sender Is btn_Excluir : Tecla = Cd_Excluir
                Case sender Is btn_Pesquisar : Tecla = Cd_Pesquisar
                Case sender Is btn_Salvar : Tecla = Cd_Salvar
                Case sender Is btn_Cancelar : Tecla = Cd_Cancelar
                Case sender Is btn_Ajuda : Tecla = Cd_Ajuda
                Case sender Is btn_Informacao : Tecla = Cd_InfoTab
                ' Of the buttons this handler receives, only btn_Sair reaches Case Else, so it
                ' maps to Cd_Sair.
                Case Else : Tecla = Cd_Sair
            End Select
            ' The key name from Busca_Descricao_Tecla is wrapped in braces, the SendKeys form for
            ' a named key. The key goes to the active window, where this form's KeyDown then runs
            ' the matching command.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Tecla) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
