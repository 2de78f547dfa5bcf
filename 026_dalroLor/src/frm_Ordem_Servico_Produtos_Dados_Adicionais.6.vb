' Shows and edits extra data for one service-order product item, copying header values from the
' open frm_Ordem_Servico_Produtos form and then loading the record through Localizar, keyed by
' Codigo_Pesquisado. The toolbar buttons do not act directly: each one sends its configured
' keystroke with SendKeys, and the form-level KeyDown handler turns that key into Gravar, Alterar,
' Cancelar, Informacao_Tabelas or Close, so mouse and keyboard follow the same path. Two
' recordsets, Tb_DadosAdicionais and TbPermissoes, are prepared on Load and released on
' FormClosed. FormClosing uses TbPermissoes to decide whether to ask about unsaved changes.
' Operator code fields are checked against TBL_ENTIDADES and show the matching name in a label.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    '13/01/2023
    'Integração de dados do processo Vulcanização


#Region "Rotinas"
    ''' <summary>
    ''' Fills the four header labels from the default instance of frm_Ordem_Servico_Produtos. Load
    ''' must call this before it reads lbl_ID into Codigo_Pesquisado. If an exception occurs partway
    ''' through, the labels set so far keep their values and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            '04/10/2022
            'carrega dados do cabecalho do formulario
            lbl_ID.Text = frm_Ordem_Servico_Produtos.lbl_ID.Text
            lbl_Cod.Text = frm_Ordem_Servico_Produtos.txt_Produto.Text
            lbl_Item.Text = frm_Ordem_Servico_Produtos.ed_Item.Text
            lbl_Produto.Text = frm_Ordem_Servico_Produtos.lbl_Produto.Text

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub


#End Region


#Region "ROTINAS DO FORMULÁRIO"

    ''' <summary>
    ''' Runs after FormClosing, which still reads TbPermissoes, so releasing the recordsets here
    ''' keeps them alive for that check. Each recordset is closed only if it is open, because ADO
    ''' raises an error when Close is called on a recordset that is already closed. Libera_Form is
    ''' called last, after both references are cleared.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Dados_Adicionais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            If Tb_DadosAdicionais.State = ObjectStateEnum.adStateOpen Then Tb_DadosAdicionais.Close()
            Tb_DadosAdicionais = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Central key dispatcher for the form. The buttons below send these same keys, so any change
    ''' to a shortcut constant changes both paths. Every branch requires e.Shift = 0, so a shortcut
    ''' pressed with Shift matches no branch. Setting e.Handled to False lets the key keep
    ''' travelling to the control.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Dados_Adicionais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' When the DOT identification box can take focus, focus moves there before
                ' Cancelar runs.
                If txt_Identificacao_DOT.Enabled = True Then txt_Identificacao_DOT.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If txt_Identificacao_DOT.Enabled = True Then txt_Identificacao_DOT.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name and the selection object name that Informacao_Tabelas
                ' reports for this form.
                Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_ITENS", "SEL_ORDEM_SERVICO_ITENS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Close()
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub frm_Ordem_Servico_Produtos_Dados_Adicionais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab receives every key press on the form, whatever control it comes from.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Each button handler sends the key description wrapped in braces, which is SendKeys syntax
    ''' for a named key. For example, a description of F3 is sent as {F3}. That key reaches the
    ''' KeyDown dispatcher above, so the button and the shortcut run the same code.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' The order of these steps matters. Permissions are loaded first because FormClosing reads
    ''' TbPermissoes. Tb_DadosAdicionais gets its connection and a client-side cursor before
    ''' Localizar can open it. The header must be filled before lbl_ID is copied into
    ''' Codigo_Pesquisado.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Dados_Adicionais_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            Tb_DadosAdicionais.ActiveConnection = CnBanco
            Tb_DadosAdicionais.CursorLocation = CursorLocationEnum.adUseClient

            Call Carrega_Dados_Cabecalho()

            ' Localizar is called only after this shared value holds the current item ID.
            Codigo_Pesquisado = lbl_ID.Text

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only for users whose X_Alterar permission is True. A disabled Edit button is read as
    ''' "record is being edited" and triggers the save prompt. Cancel keeps the form open, Yes calls
    ''' Gravar(0), and No drops pending errors. Afterwards the error provider is cleared and
    ''' re-checked, and any control still flagged keeps the form open. Users without X_Alterar are
    ''' never prompted or blocked.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Dados_Adicionais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default answer, so pressing Enter neither
                    ' saves nor discards changes.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub

                        Case vbYes
                            Call Gravar(0)

                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent itself is closing and the user declined to save,
                            ' the form is disposed straight away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select
                End If

                frm_Principal.ErrorProvider.Clear()
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub frm_Ordem_Servico_Produtos_Dados_Adicionais_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Maximizing in Shown rather than in Load applies it once the form is first displayed.
        WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Each input box uses ComFocus with its description text when it gains focus, and SemFocus
    ''' when it loses focus.
    ''' </summary>
    Private Sub txt_Matricula_GotFocus(sender As Object, e As EventArgs) Handles txt_Matricula.GotFocus

        Call ComFocus(Me, txt_Matricula, "Descrição da Matrícula.")

    End Sub

    Private Sub txt_Matricula_LostFocus(sender As Object, e As EventArgs) Handles txt_Matricula.LostFocus

        Call SemFocus(Me, txt_Matricula)

    End Sub

    Private Sub txt_Matricula_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Matricula.KeyPress

        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    Private Sub txt_OrdemServico_Ficha_GotFocus(sender As Object, e As EventArgs) Handles txt_OrdemServico_Ficha.GotFocus

        Call ComFocus(Me, txt_OrdemServico_Ficha, "Número da Ordem de Serviço/Ficha.")

    End Sub

    Private Sub txt_OrdemServico_Ficha_LostFocus(sender As Object, e As EventArgs) Handles txt_OrdemServico_Ficha.LostFocus

        Call SemFocus(Me, txt_OrdemServico_Ficha)

    End Sub

    Private Sub txt_OrdemServico_Ficha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OrdemServico_Ficha.KeyPress

        ' The character goes through Numeros as its integer code and is converted back. Whatever
        ' code Numeros returns becomes the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Identificacao_FOGO_GotFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_FOGO.GotFocus

        Call ComFocus(Me, txt_Identificacao_FOGO, "Identificação FOGO.")

    End Sub

    Private Sub txt_Identificacao_FOGO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Identificacao_FOGO.KeyPress

        e.KeyChar = Letras(e.KeyChar)

    End Sub

    Private Sub txt_Identificacao_FOGO_LostFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_FOGO.LostFocus

        Call SemFocus(Me, txt_Identificacao_FOGO)

    End Sub

    Private Sub txt_Identificacao_DOT_GotFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_DOT.GotFocus

        Call ComFocus(Me, txt_Identificacao_DOT, "Identificação DOT.")

    End Sub

    Private Sub txt_Identificacao_DOT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Identificacao_DOT.KeyPress

        e.KeyChar = Letras(e.KeyChar)

    End Sub

    Private Sub txt_Identificacao_DOT_LostFocus(sender As Object, e As EventArgs) Handles txt_Identificacao_DOT.LostFocus

        Call SemFocus(Me, txt_Identificacao_DOT)

    End Sub

#End Region

    ''' <summary>
    ''' Opens the change history only when the product code label holds a number. frm_Nome is set to
    ''' this form's name before the search form is centred.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_Operador_Limpeza_GotFocus(sender As Object, e As EventArgs) Handles txt_Operador_Limpeza.GotFocus

        ' Unlike the plain text fields, operator and lonas fields pass a fourth argument of 1 to
        ' ComFocus.
        Call ComFocus(Me, txt_Operador_Limpeza, "Código Operador Limpeza.", 1)

    End Sub

    Private Sub txt_Operador_Limpeza_LostFocus(sender As Object, e As EventArgs) Handles txt_Operador_Limpeza.LostFocus

        Call SemFocus(Me, txt_Operador_Limpeza)

    End Sub

    Private Sub txt_Operador_Limpeza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operador_Limpeza.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Operador_Limpeza_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operador_Limpeza.KeyDown

        Try
            ' Pressing the Cd_Campo_Pesq key in this box opens the same entity search as the
            ' button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Operador_Limpeza_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' If the text equals txt_DescCampo, validation is skipped. Any non-numeric text, blank
    ''' included, clears the name label and the error, so the field can be left empty. A numeric
    ''' code not found sets an error and cancels validation, which keeps focus in the box. A code
    ''' that is found fills lbl_Operador_Limpeza and clears the error.
    ''' </summary>
    Private Sub txt_Operador_Limpeza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Limpeza.Validating

        Try
            If txt_Operador_Limpeza.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Operador_Limpeza.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Tb_Pesquisa As New ADODB.Recordset
                Dim Sql As String

                With Tb_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' CLng normalises the text before it is placed in the SQL, so "0042" becomes
                    ' 42. A decimal such as "2.5" passes IsNumeric and is rounded by CLng to 2,
                    ' using banker's rounding. Only rows with X_FUNCIONARIO = 1 can match.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Operador_Limpeza.Text) & " AND X_FUNCIONARIO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Pesquisa, Sql)
                    Sql = String.Empty

                    ' The client-side cursor set above is what makes RecordCount a real row count.
                    ' A server-side forward-only ADO cursor would report -1 here.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Limpeza, "Nenhum Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Operador_Limpeza.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Limpeza, "")
                    End If
                    ' The lookup recordset is closed and released inside this handler, so nothing
                    ' from it outlives the validation.
                    .Close()
                End With

                Tb_Pesquisa = Nothing
            Else
                lbl_Operador_Limpeza.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Limpeza, "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Operador_Limpeza_Click(sender As Object, e As EventArgs) Handles btn_Operador_Limpeza.Click

        Try
            ' The suffix gives a value such as
            ' frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Limpeza. Both operator buttons
            ' open the same frm_PesqEntidades, and only this value differs between the two calls.
            frm_Nome = Me.Name & "_Operador_Limpeza"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub txt_DtSaida_Limpeza_GotFocus(sender As Object, e As EventArgs) Handles txt_DtSaida_Limpeza.GotFocus

        Call ComFocus(Me, txt_DtSaida_Limpeza, "Data de Saída.")

    End Sub

    Private Sub txt_DtSaida_Limpeza_LostFocus(sender As Object, e As EventArgs) Handles txt_DtSaida_Limpeza.LostFocus

        Call SemFocus(Me, txt_DtSaida_Limpeza)

    End Sub

    Private Sub txt_DtSaida_Limpeza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtSaida_Limpeza.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A blank date is accepted without any check. When Format_Data returns False, validation is
    ''' cancelled and focus stays in the box. When it returns True, the error on this box is
    ''' cleared.
    ''' </summary>
    Private Sub txt_DtSaida_Limpeza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Limpeza.Validating

        Try
            If Trim(txt_DtSaida_Limpeza.Text) <> "" Then
                If Format_Data(txt_DtSaida_Limpeza, txt_DtSaida_Limpeza.Text) = False Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Limpeza, "")
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub


    Private Sub txt_HrEntrada_Limpeza_GotFocus(sender As Object, e As EventArgs) Handles txt_HrEntrada_Limpeza.GotFocus

        Call ComFocus(Me, txt_HrEntrada_Limpeza, "Hora de Entrada.")

    End Sub

    Private Sub txt_HrEntrada_Limpeza_LostFocus(sender As Object, e As EventArgs) Handles txt_HrEntrada_Limpeza.LostFocus

        Call SemFocus(Me, txt_HrEntrada_Limpeza)

    End Sub

    Private Sub txt_HrEntrada_Limpeza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrEntrada_Limpeza.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Blank times are accepted. Only a False result from Format_Hora cancels validation. On
    ''' success the error provider is left as it was, unlike the date field.
    ''' </summary>
    Private Sub txt_HrEntrada_Limpeza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Limpeza.Validating


        Try
            If Trim(txt_HrEntrada_Limpeza.Text) <> "" Then
                If Format_Hora(txt_HrEntrada_Limpeza, txt_HrEntrada_Limpeza.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try


    End Sub

    Private Sub txt_HrSaida_Limpeza_GotFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Limpeza.GotFocus

        Call ComFocus(Me, txt_HrSaida_Limpeza, "Hora de Saida.")

    End Sub

    Private Sub txt_HrSaida_Limpeza_LostFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Limpeza.LostFocus

        Call SemFocus(Me, txt_HrSaida_Limpeza)

    End Sub

    Private Sub txt_HrSaida_Limpeza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrSaida_Limpeza.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same rule as the entry time: validation is cancelled only when Format_Hora rejects non-blank
    ''' text.
    ''' </summary>
    Private Sub txt_HrSaida_Limpeza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Limpeza.Validating

        Try
            If Trim(txt_HrSaida_Limpeza.Text) <> "" Then
                If Format_Hora(txt_HrSaida_Limpeza, txt_HrSaida_Limpeza.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub txt_OBS_Limpeza_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS_Limpeza.GotFocus

        Call ComFocus(Me, txt_OBS_Limpeza, "Observações.")

    End Sub

    Private Sub txt_OBS_Limpeza_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS_Limpeza.LostFocus

        Call SemFocus(Me, txt_OBS_Limpeza)

    End Sub

    Private Sub txt_Operador_Inspecao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_Operador_Inspecao_Inicial.GotFocus

        Call ComFocus(Me, txt_Operador_Inspecao_Inicial, "Código Operador Inspeção Inicial.", 1)

    End Sub

    Private Sub txt_Operador_Inspecao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_Operador_Inspecao_Inicial.LostFocus

        Call SemFocus(Me, txt_Operador_Inspecao_Inicial)

    End Sub

    Private Sub txt_Operador_Inspecao_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operador_Inspecao_Inicial.KeyPress


        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))


    End Sub

    Private Sub txt_Operador_Inspecao_Inicial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operador_Inspecao_Inicial.KeyDown


        Try
            ' Pressing the Cd_Campo_Pesq key here opens the entity search for the initial
            ' inspection operator.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Operador_Inspecao_Inicial_Click(sender, e)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try


    End Sub

    ''' <summary>
    ''' Follows the same lookup rules as the cleaning operator. Text equal to txt_DescCampo is
    ''' skipped. Non-numeric or blank text clears the label and the error. An unknown numeric code
    ''' flags the box and keeps focus there. A known code writes DS_ENTIDADE into
    ''' lbl_Operador_Inspecao_Inicial.
    ''' </summary>
    Private Sub txt_Operador_Inspecao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Inspecao_Inicial.Validating


        Try
            If txt_Operador_Inspecao_Inicial.Text = txt_DescCampo Then Exit Sub


            If IsNumeric(txt_Operador_Inspecao_Inicial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim Tb_Pesquisa As New ADODB.Recordset
                Dim Sql As String

                With Tb_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Same query shape as the cleaning operator, for example "007" gives
                    ' CD_ENTIDADE = 7 AND X_FUNCIONARIO = 1.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Operador_Inspecao_Inicial.Text) & " AND X_FUNCIONARIO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Pesquisa, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Inspecao_Inicial, "Nenhum Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Operador_Inspecao_Inicial.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Inspecao_Inicial, "")
                    End If
                    .Close()
                End With

                Tb_Pesquisa = Nothing
            Else
                lbl_Operador_Inspecao_Inicial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Inspecao_Inicial, "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Operador_Inspecao_Inicial_Click(sender As Object, e As EventArgs) Handles btn_Operador_Inspecao_Inicial.Click

        Try
            ' Sets a suffix that differs from the cleaning operator's, so frm_Nome tells the two
            ' entity searches apart.
            frm_Nome = Me.Name & "_Operador_Inspecao_Inicial"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub txt_Lonas_Inspecao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_Lonas_Inspecao_Inicial.GotFocus

        ' Uses the same ComFocus fourth argument of 1 as the operator code fields.
        Call ComFocus(Me, txt_Lonas_Inspecao_Inicial, "Lonas Inspeção Inicial.", 1)

    End Sub

    Private Sub txt_Lonas_Inspecao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_Lonas_Inspecao_Inicial.LostFocus

        Call SemFocus(Me, txt_Lonas_Inspecao_Inicial)

    End Sub

End Class
