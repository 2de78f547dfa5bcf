' Event handlers for a fractioning record form that tie the screen controls to ADO recordsets and
' to shared helper procedures. On load the form applies user permissions and toolbar setup, binds
' two recordsets to the shared connection and starts a blank record with Novo(0). Code fields show
' a hint on focus, pass keystrokes through Numeros, and on validation look up their description in
' the database to fill the matching label or set an error icon. The output and entry detail
' buttons first make sure the record is saved, judged by lbl_Cod holding a number, and the entry
' detail also needs at least one output row. Closing the form offers to save when the record is
' being edited, and the ErrorProvider state can block the close.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Fracionamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the form in a fixed order: the permissions recordset is filled first because later
    ''' handlers read its X_Alterar field, and both recordsets are configured before Novo(0) opens a
    ''' blank record.
    ''' </summary>
    Private Sub frm_Fracionamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)
            Me.Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)

            ' A client-side cursor makes ADO fetch the rows locally, which gives these recordsets
            ' a usable RecordCount.
            TbFracionamento.ActiveConnection = ConexaoBd.CnBanco
            TbFracionamento.CursorLocation = CursorLocationEnum.adUseClient

            TbFracionamento_Total.ActiveConnection = ConexaoBd.CnBanco
            TbFracionamento_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' The flag is cleared before Novo(0) runs, so the blank record starts with no pending
            ' changes.
            X_Alterou_Valores = False

            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt only appears for users whose X_Alterar permission is True; other users close
    ''' without any prompt or error-provider check.
    ''' </summary>
    Private Sub frm_Fracionamento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Edit button is treated as the record being in edit mode and unsaved.
                If Me.btn_Editar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, which is YesNoCancel;
                    ' with Question (32) and DefaultButton3 (512) the dialog shows Yes/No/Cancel
                    ' with Cancel preselected.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", CType(MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, MsgBoxStyle), My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error-provider check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' The form is disposed explicitly only when the close comes from the
                            ' MDI parent shutting down.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Runs after Yes or No, or when not editing, so a save that leaves error icons in
                ' place can still keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved record (no numeric code) is saved automatically, and if the save still produces
    ''' no code the detail is not opened. For an existing record being edited, the user is asked
    ''' whether to save first.
    ''' </summary>
    Private Sub btn_Detalhamento_Entrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Entrada.Click
        Try
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If

            ' The entry detail needs at least one output product row for this record; a count of 0
            ' stops here with a warning.
            If Busca_Count("TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "CD_FRACIONAMENTO = " + Me.lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Produto de Saída foi Lançado! Impossível Lançar Entradas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Centra_Detalhamento(frm_Fracionamento_Entrada, 0)

            ' The shared search code is set to this record only after the detail form is opened,
            ' and then Localizar is called.
            Codigo_Pesquisado = Me.lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrada_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEntrada.GotFocus
        Call ComFocus(Me, Me.txt_DtEntrada, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_DtEntrada_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEntrada.LostFocus
        Call SemFocus(Me, Me.txt_DtEntrada, 1)
    End Sub

    Private Sub txt_DtEntrada_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrada.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrada.Validating
        Try
            ' An empty date sets an error icon but does not cancel, so focus can still leave the
            ' field.
            If txt_DtEntrada.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEntrada, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Text made only of spaces, for example "  ", gets past the empty check above but is
            ' trimmed to "" here, so Format_Data is skipped.
            If Trim(Me.txt_DtEntrada.Text) <> "" Then
                ' A date that Format_Data rejects cancels validation, and focus stays in the
                ' field.
                If Format_Data(Me.txt_DtEntrada, Me.txt_DtEntrada.Text) = False Then e.Cancel = True : Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    ''' <summary>
    ''' Pressing Enter in the notes field saves the record and then offers to go on to the output
    ''' detail.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops Enter from reaching the text box.
                e.SuppressKeyPress = True
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(Me.lbl_Cod.Text) = False Then
                        Exit Sub
                    End If
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Me.btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                        End If
                    End If
                End If
                ' A disabled Save button is taken to mean the record is saved, and only then is
                ' the output detail offered. Its click handler is called directly, with this
                ' KeyEventArgs passed as its EventArgs.
                If Me.btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar o Produto a Sair?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then Call btn_Detalhamento_Saida_Click(Me, e)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, Me.txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Prints the report in mode 1.
    ''' </summary>
    Private Sub btn_ImprimirPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImprimirFracionamento.Click
        Try
            Call Relatorio(1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the report in mode 2.
    ''' </summary>
    Private Sub btn_ImprimirRomaneio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImprimirFracionamento_Mod2.Click
        Try
            Call Relatorio(2)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same save-first guard as the entry detail but does not check for existing output
    ''' rows, because this is where they are entered.
    ''' </summary>
    Private Sub btn_Detalhamento_Saida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Saida.Click
        Try
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If
            Call Centra_Detalhamento(frm_Fracionamento_Saida, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, Me.ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, Me.ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' An empty branch code sets an error icon without cancelling, so the field can be left
            ' empty until something else checks the error provider.
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.ed_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                System.Windows.Forms.Application.DoEvents()

                Dim TbIte_Loc As New Recordset
                With TbIte_Loc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch is searched only within the current company, Codigo_Empresa. The
                    ' code is placed straight into the SQL text, and only the IsNumeric check
                    ' above stands before it.
                    Dim SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Me.ed_Filial.Text & " AND CD_EMPRESA = " & CType(Codigo_Empresa, String)
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbIte_Loc, SQL)
                    SQL = String.Empty

                    ' An unknown branch cancels validation and keeps focus in the field. The
                    ' status and employee lookups below only set an icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbIte_Loc = Nothing
                End With
            Else
                ' Non-numeric text clears the description label and sets an error icon but does
                ' not cancel.
                Me.lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Stores this form's name in frm_nome before opening the branch search.
            frm_nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Status_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, Me.ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, Me.ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            ' There is no separate empty check here: empty or non-numeric text goes to the Else
            ' branch, which clears the label and passes an empty message.
            If IsNumeric(Me.ed_Status.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                System.Windows.Forms.Application.DoEvents()

                Dim TbIte_Loc As New Recordset
                With TbIte_Loc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim SQL = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & Me.ed_Status.Text
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbIte_Loc, SQL)
                    SQL = String.Empty

                    ' An unknown status sets an error icon but leaves e.Cancel alone, so focus can
                    ' move on.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        Me.lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbIte_Loc = Nothing
                End With
            Else
                Me.lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Finalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Finalizar.Click
        Call Finaliza_Ordem_Producao()
    End Sub

    Private Sub btn_CancelaOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CancelaOP.Click
        Call Cancela_Ordem_Producao()
    End Sub

    Private Sub txt_Funcionario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Funcionario.GotFocus
        Call ComFocus(Me, Me.txt_Funcionario, "Código do Funcionário.", 1)
    End Sub

    Private Sub txt_Funcionario_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Funcionario.LostFocus
        Call SemFocus(Me, Me.txt_Funcionario, 1)
    End Sub

    Private Sub txt_Funcionario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Funcionario.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Funcionario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Funcionario.Validating
        Try
            ' When the field holds the txt_DescCampo text, no lookup is done.
            If Me.txt_Funcionario.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Funcionario.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Funcionário."
                System.Windows.Forms.Application.DoEvents()

                Dim TbIte_Loc As New Recordset
                With TbIte_Loc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities flagged X_FUNCIONARIO = 1 match, and the condition returned by
                    ' Get_Filtro_Entidade_Filial(Me) is added to the end of the WHERE clause.
                    Dim SQL As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Funcionario.Text & " AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbIte_Loc, SQL)
                    SQL = String.Empty

                    ' An unknown employee sets an error icon without cancelling validation.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Funcionario, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        Me.lbl_Funcionario.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbIte_Loc = Nothing
                End With
            Else
                ' Non-numeric input clears the employee label and sets an error icon, without
                ' cancelling.
                Me.lbl_Funcionario.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Funcionario, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Funcionario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Funcionario.Click
        Try
            ' Stores this form's name in Variaveis.frm_Nome before opening the entity search.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved record, meaning lbl_Cod holds a number;
        ' otherwise the click does nothing.
        If IsNumeric(Me.lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        ' Copying the current record is handed entirely to Copiar_Registro.
        Call Copiar_Registro()
    End Sub
End Class
