' Drives a Windows Forms screen for budgeted cost rows in TBL_CUSTOS_ORCADOS, with company and
' branch fields checked against TBL_EMPRESAS. Toolbar buttons do no work themselves: each sends
' its configured shortcut key through SendKeys, and the form's KeyDown handler sends that key to
' Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio, so mouse and keyboard share
' one path. Load must run first, because it fills TbPermissoes, which the search key and closing
' both read, and it prepares TbCentroCusto, which FormClosed later closes and releases. Both the
' search key and closing treat a disabled btn_Editar as an unsaved edit and offer to save it.
Imports System.ComponentModel
Imports ADODB
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado
Imports nMivorio.TabOrder

Partial Public Class frm_Custos_Orcados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the row whose id is shown in lbl_Cod. The INSERT ... SELECT copies company,
    ''' branch, cost centre and the date range from that row, writes Codigo_Usuario into both user
    ''' columns and resets VL_ORCADO to 0. The new identity goes into Codigo_Pesquisado just before
    ''' Localizar, the same sequence txt_Codigo_Validating uses after a successful lookup.
    ''' </summary>
    Private Sub Copiar_Registro()

        Try

            ' Any non-numeric label, including empty text, stops here before SQL is built, because
            ' lbl_Cod.Text is concatenated straight into the WHERE clause.
            If Not IsNumeric(lbl_Cod.Text) Then

                MsgBox("Nenhum Registro Carregado.", vbCritical, My.Application.Info.Title)
                Return

            End If

            ' Answering No leaves the database untouched and the status bar unchanged.
            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then

                Exit Sub

            End If

            ' The first status message is overwritten at once. Each DoEvents repaints the status
            ' bar so the text shows before the blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Código Centro Custo."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            With ConexaoBd.CnBanco

                ' The user code is spliced in twice, once per user column. If CD_ID matches no
                ' row, the SELECT returns nothing and no row is inserted.
                .Execute("INSERT INTO DBO.TBL_CUSTOS_ORCADOS " &
                         "(CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, CD_USUARIO, CD_USUARIOAT, DT_INICIO, DT_FIM, VL_ORCADO)" &
                         "SELECT " &
                         "CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_INICIO, DT_FIM, 0 " &
                         "FROM DBO.TBL_CUSTOS_ORCADOS " &
                         "WHERE (CD_ID = " & lbl_Cod.Text & ")")

                ' Busca_Identity runs right after the insert on the same connection, so the value
                ' it returns belongs to the copy, not the source row.
                Codigo_Pesquisado = Busca_Identity("TBL_CUSTOS_ORCADOS")

            End With

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Dim Erro As String

            ' Every handler builds this same error text: the exception message, a line break and
            ' the running method's name. It then passes the text to Trata_Erros with the form
            ' name, so the report shows which event failed.
            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Close is called only on recordsets in ADODB state 1 (adStateOpen), because closing a
    ''' recordset that is already closed raises an error. Both references are then dropped before
    ''' Libera_Form(Me).
    ''' </summary>
    Private Sub frm_Custos_Orcados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbCentroCusto.State = 1 Then

                TbCentroCusto.Close()

            End If

            TbCentroCusto = Nothing

            If TbPermissoes.State = 1 Then

                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher. Each branch compares the key with a configurable code from Variaveis and
    ''' requires Shift to be up, so Shift plus the same key does nothing here. e.Handled stays
    ''' False, so the key is not consumed.
    ''' </summary>
    Private Sub frm_Custos_Orcados_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                ' Novo(0) runs first and may disable txt_Codigo, which is why focus moves only
                ' when the box is still enabled.
                Call Novo(0)

                If txt_Codigo.Enabled Then

                    txt_Codigo.Focus()

                End If

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                'Salvar alterações do registro?
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If Not btn_Editar.Enabled Then

                        If Verifica_Localizar(txt_Codigo.Text, "TBL_CUSTOS_ORCADOS", "CD_ID", 0) Then

                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                                Call Gravar(0)

                            Else

                                frm_Principal.ErrorProvider.Clear()

                            End If

                        End If

                    End If

                End If

                'Chamar Form de Pesquisa
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name : Call ChamarFormularioPesquisa() : Localizar()

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to txt_Codigo before Cancelar, so the form ends up on the code box
                ' whatever Cancelar changes.
                If txt_Codigo.Enabled Then

                    txt_Codigo.Focus()

                End If
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CUSTOS_ORCADOS", "SEL_CUSTOS_ORCADOS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, which can still cancel the close or save first.
                Close()
            End If

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Custos_Orcados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key press on the form, not just those in one control, passes through
            ' Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            ' Each toolbar button uses this pattern: Busca_Descricao_Tecla gives the key's
            ' SendKeys name, and the braces turn it into a named-key token. KeyDown then handles
            ' the click exactly like the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            ' Only this button sets frm_Chamou before sending its key. The KeyDown branch then
            ' sets frm_Nome as well.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            ' Goes through KeyDown, which moves focus to txt_Codigo before calling Cancelar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            ' The help key is sent like the others, but KeyDown has no branch for Cd_Ajuda, so any
            ' response must come from elsewhere.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Sending the exit key makes KeyDown call Close, so the save prompt in FormClosing
            ' still applies.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Abreviacao_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub frm_Custos_Orcados_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' The TabOrderManager is created outside the Try, so a failure in its constructor is not
    ''' reported through Trata_Erros. DownFirst orders tabbing down each column before moving
    ''' across.
    ''' </summary>
    Private Sub frm_Custos_Orcados_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim objTabOrderManager As New TabOrderManager(Me)

        Try

            Dim tabScheme As TabOrderManager.TabScheme = TabOrderManager.TabScheme.DownFirst

            objTabOrderManager.SetTabOrder(tabScheme)

            ' TbPermissoes is filled first, because KeyDown and FormClosing read its X_ALTERAR
            ' field and would fail on an unloaded recordset.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'TbCentroCusto Carregar Dados Centro de Custo.
            With TbCentroCusto

                ' A client-side cursor lets RecordCount report a real count in ADO. A default
                ' server cursor can return -1.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

            End With

            ' The session's company and branch codes prefill the fields that Validating checks
            ' later.
            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial

            ' The data context comes from the Ninject kernel and is passed to the service with the
            ' session's user, branch and company, so the service is tied to this session.
            _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()

            _custosDesdobradosServico = New BuscarCustoDesdobradoServico(
                _contextoIoc,
                Codigo_Usuario,
                Codigo_Filial,
                Codigo_Empresa
            )

            ' Reads the company's X_CONTROLAR_SALDO_ORCADO_REALIZADO flag as a Boolean. Only when
            ' it is True do the used-amount and balance boxes and their labels appear. Otherwise
            ' all four stay hidden.
            Dim _controlaSaldo As Boolean = retornarValorConsulta(Of Boolean)(
                $"SELECT X_CONTROLAR_SALDO_ORCADO_REALIZADO FROM TBL_EMPRESAS  WHERE CD_EMPRESA = {Codigo_Empresa}",
                False, False)
            If _controlaSaldo Then
                txt_VlUsado.Visible = True
                txt_VlSaldo.Visible = True
                Label6.Visible = True
                Label8.Visible = True
            Else
                txt_VlUsado.Visible = False
                txt_VlSaldo.Visible = False
                Label6.Visible = False
                Label8.Visible = False
            End If

            ' Novo(0) runs last, after permissions, connections and field visibility are set.
            Call Novo(0)

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs only for users whose X_Alterar permission is True; for others the close goes ahead with
    ''' no prompt.
    ''' </summary>
    Private Sub frm_Custos_Orcados_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            'Salvar alterações do registro?
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btn_Editar.Enabled Then

                    ' The default button is Cancel, so pressing Enter keeps the form open and
                    ' nothing is lost.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case vbCancel

                            e.Cancel = True
                            Exit Sub

                        ' After Gravar, the jump skips the clear below, so any marks left on
                        ' ErrorProvider are still checked at Continua.
                        Case vbYes

                            Call Gravar(0)

                            GoTo Continua

                        ' No falls out of the Select: pending error marks are cleared and, only
                        ' when the MDI parent is closing, the form is disposed.
                        Case vbNo

                        Case Else

                            GoTo Continua

                    End Select

                    frm_Principal.ErrorProvider.Clear()

                    If e.CloseReason = CloseReason.MdiFormClosing Then

                        MyBase.Dispose()

                    End If

                End If

' Reached after Yes, after any other answer that jumps here, and whenever btn_Editar is enabled.
' The close is cancelled whenever Verifica_ErrorProvider returns True.
Continua:       e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub


    ' ** Centro de Custo
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        Try

            ' Shows the hint for the code box, passing 0 where the company and branch boxes pass
            ' 1.
            ComFocus(Me, txt_Codigo, "Código da Conta.", 0)

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros takes the typed character's code and returns a code that replaces it, so the
        ' character that reaches the box is what Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        Try
            Call SemFocus(Me, txt_Codigo, 1)
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Text equal to txt_DescCampo skips the lookup entirely, and the status bar is left as
            ' it was.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including empty, skips the lookup but still sets the status to
            ' "Pronto.". Validation is never cancelled here.
            If IsNumeric(txt_Codigo.Text) Then

                Dim TbPesquisa As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPesquisa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    Dim Comando As String

                    ' Only CD_ID is selected. The row itself is loaded afterwards by Localizar,
                    ' using Codigo_Pesquisado.
                    Comando = "SELECT CD_ID FROM DBO.TBL_CUSTOS_ORCADOS WHERE (CD_ID = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Comando) : Comando = vbNullString

                    If .RecordCount > 0 Then

                        Codigo_Pesquisado = TbPesquisa.Fields("CD_ID").Value

                        Localizar()

                    Else

                        ' An unknown code is not kept: the box is cleared and Novo(0) resets the
                        ' form. The message says that the code box is for searching only.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)

                        txt_Codigo.Text = ""

                        Call Novo(0)

                    End If

                    ' The temporary recordset is closed and released on both branches before
                    ' leaving the With block.
                    .Close() : TbPesquisa = Nothing

                End With


            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' Needs a numeric code in the box; otherwise the click does nothing. This handler has no
        ' Try, so errors from Centra_Pesquisa are not sent to Trata_Erros.
        If IsNumeric(txt_Codigo.Text) Then

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click

        ' Calls the copy routine directly instead of sending a key, so copying has no keyboard
        ' shortcut through KeyDown.
        Call Copiar_Registro()

    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the company search by calling the button handler
            ' directly.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Empresa_Click(sender, e)

            End If

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Empty or non-numeric text marks the field as required but leaves e.Cancel unset, so focus
    ''' can still leave. An unknown numeric code marks it and cancels, which keeps focus in the box.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating

        Try

            If txt_Empresa.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbPesquisa As New Recordset

                With TbPesquisa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    Dim Comando As String

                    ' The company code is concatenated straight into the query. The IsNumeric
                    ' check above is the only guard on that text.
                    Comando = "SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Comando) : Comando = vbNullString

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else

                        lbl_Empresa.Text = TbPesquisa.Fields("DS_EMPRESA").Value

                        ' Passing an empty message to Provider_Erro clears the earlier error mark
                        ' on txt_Empresa.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close() : TbPesquisa = Nothing

                End With


            Else

                ' The company name label is cleared here so it cannot keep showing a name from an
                ' earlier valid code.
                lbl_Empresa.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        frm_Nome = Me.Name
        ' frm_Nome names this form as the caller before the company search window opens. The
        ' "frm_Empresa" argument is passed through to Centra_Pesquisa unchanged.
        Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' Branch hint and focus styling use the same mode value, 1, as the company box.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try
            ' Like the company box, the search key opens the branch search by calling its button
            ' handler directly.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception

            Dim Erro As String

            Erro = ex.Message & vbNewLine + "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name

            Trata_Erros(Erro, Me.Name, Nothing)

        End Try

    End Sub

End Class
