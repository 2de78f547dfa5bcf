' Event handlers for the employee salary screen, which opens headed by the employee shown in
' frm_Funcionario. The toolbar buttons send their shortcut keys, so KeyDown dispatches clicks and
' keys alike to Novo, Gravar, Relatorio, Alterar, Excluir, Cancelar and Close. Each code field
' (function, department, title UF, bank) follows one pattern: the search key or the button opens a
' search form after setting frm_Nome, and Validating looks the code up, shows its description and
' marks the field through frm_Principal.ErrorProvider. Load must run first, because it fills
' TbPermissoes, which FormClosing reads. Closing offers to save an unsaved edit, and
' Verifica_ErrorProvider has the last word on whether the form may close.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Entidades_Funcionario_Salarios
    Inherits System.Windows.Forms.Form

    Private Sub frm_Entidades_Funcionario_Salarios_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is adStateOpen. In ADO, Close raises an error on a recordset that is not
            ' open, hence the check before each Close.
            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Libera_Form runs only after all three recordsets have been released.
            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This is the one dispatcher for shortcut keys, which the toolbar buttons also reach through
    ''' SendKeys. Each branch ends the handler, so one key runs at most one action.
    ''' </summary>
    Private Sub frm_Entidades_Funcionario_Salarios_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' e.Shift = 0 compares the Boolean with False, so a key pressed together with Shift
            ' runs none of these actions.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled stays False, which leaves the key to normal processing after the action
                ' has run.
                e.Handled = False
                Call Novo(0)
                ' After Novo the cursor goes to the first field, but only when Novo has left that
                ' field enabled.
                If txt_Funcao.Enabled = True Then txt_Funcao.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                ' Gravar(0) is the same call the Yes answer makes in FormClosing, so saving by key
                ' and saving on close take one path.
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' The focus moves to txt_Funcao before Cancelar runs, while the field is still in
                ' the state the edit left it.
                If txt_Funcao.Enabled = True Then txt_Funcao.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Table information is asked for the salary table together with its SEL_
                ' counterpart.
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_FUNCIONARIOS_SALARIOS", "SEL_ENTIDADES_FUNCIONARIOS_SALARIOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close goes through FormClosing, which can still cancel it.
                Call Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Funcionario_Salarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press that reaches the form is handed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Funcionario_Salarios_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' frm_Nome is shared global state. "CHAMOU_CADASTRO" with a positive Codigo_Pesquisado
            ' opens the screen directly on that record through Localizar, without maximizing it;
            ' every other case only maximizes the window.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado <= 0 Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Call Localizar()
                    End If
                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Funcionario_Salarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' This has to come first, because the TbPermissoes it fills is read by FormClosing
            ' through X_Alterar.
            Call Get_Permissao_Usuario(TbPermissoes, Me)         'PERMISSÕES DE ACESSO
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()             'CARREGA IMAGENS

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Load only configures TbEntidades_Dependentes and does not create it, so the
            ' recordset has to exist as an object already.
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The screen is opened from the employee register (btn_InformacoesDaAdmissao), whose
            ' record heads it.
            ed_Entidade.Text = frm_Funcionario.txt_Codigo.Text
            ' The header is copied once, at load. Later changes made in frm_Funcionario do not
            ' reach this screen until it is opened again.
            lbl_Entidade.Text = frm_Funcionario.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Funcionario.txt_NrCNPJ.Text

            ' Carrega_Totais_Itens runs before Novo(0), and Novo(0) leaves the screen ready for a
            ' new salary entry.
            Call Carrega_Totais_Itens()
            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Funcionario_Salarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Only users with alter permission get the save prompt and the error check. For
            ' everyone else e.Cancel is left alone and the form closes.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled btn_Editar marks an edit in progress.
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the
                    ' form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Even after saving, the error check below still decides whether the
                            ' form may close.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' No clears the error marks, so the check below lets the form close.
                            ' When the MDI parent itself is closing, the form is disposed at once.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' The result of Verifica_ErrorProvider becomes e.Cancel, so True keeps the form
                ' open. This also runs when no edit was pending.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each button sends its shortcut key, named by Busca_Descricao_Tecla and wrapped in
            ' braces for SendKeys, so the form's KeyDown runs the same code as the keyboard.
            ' SendKeys sends to the active window, so the click works through whichever window has
            ' the focus.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History needs a record ID: with lbl_ID blank or non-numeric the click does nothing.
        ' frm_Nome is set to this form's name before the log search opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' A double click on an empty grid does nothing, since there is no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' Localizar reads the record by CD_ID.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            ' The clicked row index is kept in Linha_Atual before Localizar loads the record.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Função"
    Private Sub btn_Funcao_Click(sender As Object, e As EventArgs) Handles btn_Funcao.Click
        Try
            ' frm_Nome takes a different suffix for each lookup (_Funcao, _Departamentos,
            ' _Estados) before Centra_Pesquisa opens the shared search, so each search can be told
            ' apart from the others.
            frm_Nome = Me.Name & "_Funcao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Funcao", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Funcao_GotFocus(sender As Object, e As EventArgs) Handles txt_Funcao.GotFocus
        ' ComFocus on entry and SemFocus on exit wrap every field on the form, and the text passed
        ' here describes the field.
        Call ComFocus(Me, txt_Funcao, "Código da Função.", 0)
    End Sub
    Private Sub txt_Funcao_LostFocus(sender As Object, e As EventArgs) Handles txt_Funcao.LostFocus
        Call SemFocus(Me, txt_Funcao, 1)
    End Sub
    Private Sub txt_Funcao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Funcao.KeyDown
        Try
            ' The search key pressed in the field opens the same search as the button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Funcao_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Funcao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Funcao.KeyPress
        ' The typed character is replaced by whatever character code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Funcao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Funcao.Validating
        Try
            ' Only a numeric code is looked up. CLng converts it for the ? parameter, so the value
            ' is passed apart from the SQL text.
            If IsNumeric(txt_Funcao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Função."
                ' DoEvents lets the status text paint before the query runs.
                Application.DoEvents()

                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_FUNCAO FROM DBO.TBL_ENTIDADES_FUNCOES WHERE (CD_FUNCAO = ?)", CLng(txt_Funcao.Text))
                ' EOF means the code does not exist. The error mark is set, and e.Cancel keeps the
                ' focus in the field.
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Appending "" turns a Null description into an empty string.
                    lbl_Funcao.Text = Rst.Fields("DS_FUNCAO").Value & ""
                    ' An empty message clears the field's error mark.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both branches.
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                ' A blank or non-numeric code clears the description and marks the field as
                ' required. Without e.Cancel the focus may still leave, but the mark stays for the
                ' closing check.
                lbl_Funcao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "Código da Função é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Departamento"
    Private Sub btn_Departamento_Click(sender As Object, e As EventArgs) Handles btn_Departamento.Click
        Try
            frm_Nome = Me.Name & "_Departamentos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Departamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Departamento.GotFocus
        Call ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub
    Private Sub txt_Departamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Departamento.LostFocus
        Call SemFocus(Me, txt_Departamento, 1)
    End Sub
    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Departamento_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Departamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Departamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Departamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Departamento.Validating
        Try
            ' This is the same lookup as the function field, run against TBL_DEPARTAMENTOS: an
            ' unknown code keeps the focus, and a blank one is marked as required.
            If IsNumeric(txt_Departamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                Application.DoEvents()

                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE (CD_DEPARTAMENTO = ?)", CLng(txt_Departamento.Text))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Departamento.Text = Rst.Fields("DS_DEPARTAMENTO").Value & ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Departamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamnto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Datas"
    ''' <summary>An empty date passes (Gravar requires the admission date); an invalid one keeps the focus.</summary>
    Private Sub Valida_Data(ByVal Campo As TextBox, ByVal e As CancelEventArgs)
        Try
            ' A blank date runs no branch at all: nothing is cancelled, and the error mark is left
            ' as it was.
            If Trim(Campo.Text) = "" Then
            ElseIf Format_Data(Campo, Campo.Text) = False Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAdmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAdmissao.GotFocus
        Call ComFocus(Me, txt_DtAdmissao, "Data de Admissão.", 0)
    End Sub
    Private Sub txt_DtAdmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAdmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtAdmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAdmissao.LostFocus
        Call SemFocus(Me, txt_DtAdmissao, 1)
    End Sub
    Private Sub txt_DtAdmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtAdmissao.Validating
        ' All three dates share Valida_Data, so each one accepts a blank and rejects only a
        ' malformed text.
        Call Valida_Data(txt_DtAdmissao, e)
    End Sub

    Private Sub txt_DtDemissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtDemissao.GotFocus
        Call ComFocus(Me, txt_DtDemissao, "Data de Demissão.", 0)
    End Sub
    Private Sub txt_DtDemissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtDemissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtDemissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtDemissao.LostFocus
        Call SemFocus(Me, txt_DtDemissao, 1)
    End Sub
    Private Sub txt_DtDemissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtDemissao.Validating
        Call Valida_Data(txt_DtDemissao, e)
    End Sub

    Private Sub txt_DtAlteracao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAlteracao.GotFocus
        Call ComFocus(Me, txt_DtAlteracao, "Data de Alteração.", 0)
    End Sub
    Private Sub txt_DtAlteracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAlteracao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtAlteracao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAlteracao.LostFocus
        Call SemFocus(Me, txt_DtAlteracao, 1)
    End Sub
    Private Sub txt_DtAlteracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtAlteracao.Validating
        Call Valida_Data(txt_DtAlteracao, e)
    End Sub
#End Region

#Region "Valores"
    Private Sub txt_VlSalario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSalario.GotFocus
        Call ComFocus(Me, txt_VlSalario, "Valor do Salário.", 0)
    End Sub
    Private Sub txt_VlSalario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSalario.KeyPress
        ' NumerosD gets the current text as well as the key, so the filter can judge the key
        ' against what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txt_VlSalario.Text))
    End Sub
    Private Sub txt_VlSalario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSalario.LostFocus
        Call SemFocus(Me, txt_VlSalario, 1)
    End Sub
    ''' <summary>Gravar stores CDbl of the salary: a blank or non-numeric one becomes 0, shown with two decimals.</summary>
    Private Sub txt_VlSalario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlSalario.Validating
        Try
            ' A text equal to txt_DescCampo is left untouched.
            If txt_VlSalario.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_VlSalario.Text) = False Then txt_VlSalario.Text = CStr(0)
            ' Format "Standard" applies thousands separators and two decimals for the current
            ' culture: 1234.5 becomes 1,234.50 under en-US and 1.234,50 under pt-BR.
            txt_VlSalario.Text = Format(CDbl(txt_VlSalario.Text), "Standard")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CargaHoraria_GotFocus(sender As Object, e As EventArgs) Handles txt_CargaHoraria.GotFocus
        Call ComFocus(Me, txt_CargaHoraria, "Carga Horária.", 0)
    End Sub
    Private Sub txt_CargaHoraria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CargaHoraria.KeyPress
        ' This uses the same decimal key filter as the salary, with the current text passed along.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txt_CargaHoraria.Text))
    End Sub
    Private Sub txt_CargaHoraria_LostFocus(sender As Object, e As EventArgs) Handles txt_CargaHoraria.LostFocus
        Call SemFocus(Me, txt_CargaHoraria, 1)
    End Sub
#End Region

#Region "UF do Título de Eleitor"
    Private Sub btn_UF_TitEleitor_Click(sender As Object, e As EventArgs) Handles btn_UF_TitEleitor.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            ' The UF search opens the three-column search form rather than the standard one.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_TitEleitor_GotFocus(sender As Object, e As EventArgs) Handles txt_UF_TitEleitor.GotFocus
        Call ComFocus(Me, txt_UF_TitEleitor, "Código do Estado / UF do Título de Eleitor.", 0)
    End Sub
    Private Sub txt_UF_TitEleitor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF_TitEleitor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_UF_TitEleitor_LostFocus(sender As Object, e As EventArgs) Handles txt_UF_TitEleitor.LostFocus
        Call SemFocus(Me, txt_UF_TitEleitor, 1)
    End Sub
    Private Sub txt_UF_TitEleitor_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF_TitEleitor.Validating
        Try
            ' This follows the same lookup pattern, but the title's UF is optional: a blank code
            ' clears the description and the error mark instead of marking the field as required.
            If IsNumeric(txt_UF_TitEleitor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()

                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE (CD_ESTADO = ?)", CLng(txt_UF_TitEleitor.Text))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_TitEleitor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The description shows the state name and its UF, joined by a slash.
                    lbl_UF_TitEleitor.Text = Rst.Fields("DS_ESTADO").Value & "/" & Rst.Fields("DS_UF").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_TitEleitor, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_UF_TitEleitor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_TitEleitor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Banco"
    Private Sub btn_Banco_Click(sender As Object, e As EventArgs) Handles btn_Banco.Click
        Try
            frm_Nome = Me.Name
            ' The bank search has a form of its own, so frm_Nome is just this form's name.
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Bacen, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Banco_GotFocus(sender As Object, e As EventArgs) Handles txt_Banco.GotFocus
        Call ComFocus(Me, txt_Banco, "Código do Banco.", 0)
    End Sub
    Private Sub txt_Banco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Banco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Banco_LostFocus(sender As Object, e As EventArgs) Handles txt_Banco.LostFocus
        Call SemFocus(Me, txt_Banco, 1)
    End Sub
    ''' <summary>The field holds CD_BACEN (Gravar stores it as such); the bank may be left blank.</summary>
    Private Sub txt_Banco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Banco.Validating
        Try
            If IsNumeric(txt_Banco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bacen."
                Application.DoEvents()

                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT DS_BANCO, NR_BANCO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE (CD_BACEN = ?)", CLng(txt_Banco.Text))
                If Rst.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Banco, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label shows the bank number, a dash and the bank name.
                    lbl_Banco.Text = Rst.Fields("NR_BANCO").Value & " - " & Rst.Fields("DS_BANCO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Banco, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Banco.Text = ""
                ' As with the UF, a blank bank clears the mark and does not cancel.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Banco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Agency and account get only the focus pair, with no key filter and no lookup.
    ''' </summary>
    Private Sub txt_Agencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Agencia.GotFocus
        Call ComFocus(Me, txt_Agencia, "Número da Agência.", 0)
    End Sub
    Private Sub txt_Agencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Agencia.LostFocus
        Call SemFocus(Me, txt_Agencia, 1)
    End Sub
    Private Sub txt_Conta_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta.GotFocus
        Call ComFocus(Me, txt_Conta, "Número da Conta Corrente.", 0)
    End Sub
    Private Sub txt_Conta_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta.LostFocus
        Call SemFocus(Me, txt_Conta, 1)
    End Sub
#End Region

#Region "Campos de Texto"
    ''' <summary>
    ''' From here on, the text fields get only the focus pair, with no key filter and no validation.
    ''' </summary>
    Private Sub txt_Banco_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Banco_PIS.GotFocus
        Call ComFocus(Me, txt_Banco_PIS, "Banco do PIS.", 0)
    End Sub
    Private Sub txt_Banco_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Banco_PIS.LostFocus
        Call SemFocus(Me, txt_Banco_PIS, 1)
    End Sub
    Private Sub txt_CTPS_GotFocus(sender As Object, e As EventArgs) Handles txt_CTPS.GotFocus
        Call ComFocus(Me, txt_CTPS, "Número da Carteira de Trabalho (CTPS).", 0)
    End Sub
    Private Sub txt_CTPS_LostFocus(sender As Object, e As EventArgs) Handles txt_CTPS.LostFocus
        Call SemFocus(Me, txt_CTPS, 1)
    End Sub
    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        Call ComFocus(Me, txt_Serie, "Série da Carteira de Trabalho.", 0)
    End Sub
    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        Call SemFocus(Me, txt_Serie, 1)
    End Sub
    Private Sub txt_Emergencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Emergencia.GotFocus
        Call ComFocus(Me, txt_Emergencia, "Em Caso de Emergência Avisar.", 0)
    End Sub
    Private Sub txt_Emergencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Emergencia.LostFocus
        Call SemFocus(Me, txt_Emergencia, 1)
    End Sub
    Private Sub txt_Fator_RH_GotFocus(sender As Object, e As EventArgs) Handles txt_Fator_RH.GotFocus
        Call ComFocus(Me, txt_Fator_RH, "Fator RH.", 0)
    End Sub
    Private Sub txt_Fator_RH_LostFocus(sender As Object, e As EventArgs) Handles txt_Fator_RH.LostFocus
        Call SemFocus(Me, txt_Fator_RH, 1)
    End Sub
    Private Sub txt_Tipo_Sanguineo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Sanguineo.GotFocus
        Call ComFocus(Me, txt_Tipo_Sanguineo, "Tipo Sanguíneo.", 0)
    End Sub
    Private Sub txt_Tipo_Sanguineo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Sanguineo.LostFocus
        Call SemFocus(Me, txt_Tipo_Sanguineo, 1)
    End Sub
    Private Sub txt_Formacao_Academica_GotFocus(sender As Object, e As EventArgs) Handles txt_Formacao_Academica.GotFocus
        Call ComFocus(Me, txt_Formacao_Academica, "Formação Acadêmica.", 0)
    End Sub
    Private Sub txt_Formacao_Academica_LostFocus(sender As Object, e As EventArgs) Handles txt_Formacao_Academica.LostFocus
        Call SemFocus(Me, txt_Formacao_Academica, 1)
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OrgaoProfissional_GotFocus(sender As Object, e As EventArgs) Handles txt_OrgaoProfissional.GotFocus
        Call ComFocus(Me, txt_OrgaoProfissional, "Órgão Profissional.", 0)
    End Sub
    Private Sub txt_OrgaoProfissional_LostFocus(sender As Object, e As EventArgs) Handles txt_OrgaoProfissional.LostFocus
        Call SemFocus(Me, txt_OrgaoProfissional, 1)
    End Sub
    Private Sub txt_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_PIS.GotFocus
        Call ComFocus(Me, txt_PIS, "Número do PIS.", 0)
    End Sub
    Private Sub txt_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_PIS.LostFocus
        Call SemFocus(Me, txt_PIS, 1)
    End Sub
    Private Sub txt_Registro_Nacional_GotFocus(sender As Object, e As EventArgs) Handles txt_Registro_Nacional.GotFocus
        Call ComFocus(Me, txt_Registro_Nacional, "Registro Nacional.", 0)
    End Sub
    Private Sub txt_Registro_Nacional_LostFocus(sender As Object, e As EventArgs) Handles txt_Registro_Nacional.LostFocus
        Call SemFocus(Me, txt_Registro_Nacional, 1)
    End Sub
    Private Sub txt_Secao_GotFocus(sender As Object, e As EventArgs) Handles txt_Secao.GotFocus
        Call ComFocus(Me, txt_Secao, "Seção Eleitoral.", 0)
    End Sub
    Private Sub txt_Secao_LostFocus(sender As Object, e As EventArgs) Handles txt_Secao.LostFocus
        Call SemFocus(Me, txt_Secao, 1)
    End Sub
    Private Sub txt_Zona_GotFocus(sender As Object, e As EventArgs) Handles txt_Zona.GotFocus
        Call ComFocus(Me, txt_Zona, "Zona Eleitoral.", 0)
    End Sub
    Private Sub txt_Zona_LostFocus(sender As Object, e As EventArgs) Handles txt_Zona.LostFocus
        Call SemFocus(Me, txt_Zona, 1)
    End Sub
    Private Sub txt_Titulo_Eleitoral_GotFocus(sender As Object, e As EventArgs) Handles txt_Titulo_Eleitoral.GotFocus
        Call ComFocus(Me, txt_Titulo_Eleitoral, "Número do Título de Eleitor.", 0)
    End Sub
    Private Sub txt_Titulo_Eleitoral_LostFocus(sender As Object, e As EventArgs) Handles txt_Titulo_Eleitoral.LostFocus
        Call SemFocus(Me, txt_Titulo_Eleitoral, 1)
    End Sub
#End Region

End Class
