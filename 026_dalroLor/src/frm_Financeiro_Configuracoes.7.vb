' Manages code-entry boxes that each hold a numeric code for an accounting history, a
' chart-of-accounts entry or a default checking account, and shows the matching description in a
' companion label. Each field follows the same pattern: GotFocus and LostFocus pass the box to
' ComFocus and SemFocus, KeyPress sends every keystroke through Numeros, and KeyDown on the
' Cd_Campo_Pesq key runs the field's search button. Each search button stores a field-specific
' suffix of this form's name in the shared frm_Nome, then opens a lookup form through
' Centra_Pesquisa, so the assignment must come first. Validating queries the shared CnBanco
' connection, fills the label on a hit and, on a miss, shows an error icon and cancels so focus
' stays in the box.
Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wraps Application.DoEvents so the Validating handlers can let the window process pending
    ''' messages, such as repainting the status text they have just set, before the lookup query
    ''' runs on the UI thread.
    ''' </summary>
    Private Shared Sub DoEvents()
        Application.DoEvents()
    End Sub

    Private Sub btn_Historico_CR_Automatico_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_CR_Automatico.Click
        Try

            ' frm_Nome is assigned before Centra_Pesquisa so the value is in place when the lookup
            ' form opens; for a form named X it becomes X_Historicos_CR_Automatico, and this
            ' suffix separates this request from the other buttons that open the same lookup form.
            frm_Nome = Me.Name & "_Historicos_CR_Automatico" 'Nome do Formulário de Retorno
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False) 'Chamar a tela

        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with its message, the name of the current
            ' method and this form's name, and is not rethrown, so the click simply ends.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Historico CP"

    ''' <summary>
    ''' The history and checking-account boxes pass 0 as the last ComFocus argument, while the three
    ''' account boxes pass 1; every SemFocus call in this class passes 1.
    ''' </summary>
    Private Sub txt_Historico_CP_Automatico_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Historico_CP_Automatico.GotFocus

        Call ComFocus(Me, txt_Historico_CP_Automatico, "Código do Histórico Contas a Pagar Automático.", 0)

    End Sub

    Private Sub txt_Historico_CP_Automatico_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Historico_CP_Automatico.LostFocus

        Call SemFocus(Me, txt_Historico_CP_Automatico, 1)

    End Sub

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button by calling its
    ''' Click handler directly; the KeyEventArgs is accepted there because it derives from
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Historico_CP_Automatico_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_CP_Automatico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_CP_Automatico_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_CP_Automatico_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_CP_Automatico.KeyPress

        ' The typed character is replaced by the character whose code Numeros returns for the
        ' original code, so which keys reach the box is decided entirely inside Numeros; every
        ' plain code box in this class uses the same line.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Checks the typed history code against the history table and has three outcomes: text equal
    ''' to txt_DescCampo changes nothing, non-numeric text clears the label, and numeric text is
    ''' looked up.
    ''' </summary>
    Private Sub txt_Historico_CP_Automatico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_CP_Automatico.Validating
        Try
            ' This exit comes before any lookup, so the label and error icon keep their previous
            ' state and e.Cancel stays False, letting focus leave.
            If txt_Historico_CP_Automatico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Historico_CP_Automatico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                DoEvents()

                Dim rs_Teste As New ADODB.Recordset 'Utilizada para Pesquisar dados
                Dim tb_ComandoSQL As String 'Utilizada para atribuir o Comando Sql para utilizar nesta rotina
                With rs_Teste
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows; an
                    ' ADO server-side forward-only cursor can report -1, which would skip the zero
                    ' check below and go to the found branch.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only text that passed IsNumeric reaches this concatenation. For an input of
                    ' 15 the statement ends in WHERE CD_HISTORICO = 15 AND X_ATIVO = 1, so a
                    ' history whose X_ATIVO is not 1 is treated the same as a missing one.
                    tb_ComandoSQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_CP_Automatico.Text & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Teste, tb_ComandoSQL)
                    tb_ComandoSQL = String.Empty

                    ' No row means the code is unknown or inactive: the error icon shows the
                    ' message and e.Cancel = True keeps focus in the box until the user enters a
                    ' valid code or clears the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CP_Automatico, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description comes from the first row of the result, so a code that
                        ' matched several rows shows whichever row ADO returns first. On this path
                        ' Provider_Erro receives an empty message in place of the error text.
                        lbl_Historico_CP_Automatico.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CP_Automatico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both the found and the not-found path before the
                    ' local reference is dropped.
                    .Close()
                    rs_Teste = Nothing
                End With
            Else
                ' Non-numeric text, such as an empty box, is accepted without a query: the
                ' description is blanked and Provider_Erro gets an empty message, so clearing the
                ' box is how the user leaves after a failed lookup.
                lbl_Historico_CP_Automatico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CP_Automatico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' Because the exception is caught here, e.Cancel is left False on this path, so a
            ' failing query lets focus leave the box while the label keeps whatever it showed
            ' before.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_CP_Automatico_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_CP_Automatico.Click
        Try

            ' Suffix _Historicos_CP_Automatico marks this request. It opens the same histories
            ' lookup as the CR button, and the KeyDown handler above also reaches it.
            frm_Nome = Me.Name & "_Historicos_CP_Automatico" 'Nome do Formulário de Retorno
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False) 'Chamar a tela

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Contas Contábeis"

    ''' <summary>
    ''' The three account boxes in this region share one lookup table, TBL_CONTABIL_PLANO_CONTAS,
    ''' and one lookup form. They differ only in the text box, the label and the frm_Nome suffix
    ''' each one uses.
    ''' </summary>
    Private Sub txt_Conta_CTB_Adiantamento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_CTB_Adiantamento.GotFocus
        Call ComFocus(Me, txt_Conta_CTB_Adiantamento, "Código da Conta Contábil Cliente.", 1)
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_CTB_Adiantamento.LostFocus
        Call SemFocus(Me, txt_Conta_CTB_Adiantamento, 1)
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Adiantamento.KeyDown
        Try
            ' Same search-key path as the history field, running this box's account lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_CTB_Adiantamento_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Adiantamento.KeyPress
        ' Same keystroke filter through Numeros as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same three-way flow as the history check, but the account is matched by code within the
    ''' current company and there is no active-record filter.
    ''' </summary>
    Private Sub txt_Conta_CTB_Adiantamento_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Adiantamento.Validating
        Try
            If txt_Conta_CTB_Adiantamento.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_CTB_Adiantamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Adiantamento."
                DoEvents()

                Dim rs_Teste As New ADODB.Recordset 'Utilizada para Pesquisar dados
                Dim tb_ComandoSQL As String 'Utilizada para atribuir o Comando Sql para utilizar nesta rotina
                With rs_Teste
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The company filter comes from Codigo_Empresa, so the same code can resolve
                    ' to different accounts for different companies; code 1101 with company 2
                    ' gives WHERE CD_CONTA = 1101 AND CD_EMPRESA = 2.
                    tb_ComandoSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Adiantamento.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Teste, tb_ComandoSQL)
                    tb_ComandoSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adiantamento, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling holds focus here until the code matches an account of the
                        ' current company or the box is cleared.
                        e.Cancel = True
                    Else
                        ' The DS_CONTA of the first returned row goes into this box's own label,
                        ' and the error icon text is emptied.
                        lbl_Conta_CTB_Adiantamento.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adiantamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs_Teste = Nothing
                End With
            Else
                lbl_Conta_CTB_Adiantamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adiantamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Adiantamento_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_CTB_Adiantamento.Click
        Try

            ' Suffix _Adiantamento separates this request from _Adiantamento_Fornecedor and
            ' _CTB_Exterior, which open the same account lookup form.
            frm_Nome = Me.Name & "_Adiantamento" 'Nome do Formulário de Retorno
            ' Unlike the history buttons, which pass frm_Contabil_Historicos to frm_PesqPadrao,
            ' the account lookup form gets an empty second argument.
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False) 'Chamar a tela

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_Fornecedor_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_CTB_Adiantamento_Fornecedor.GotFocus
        ' Supplier counterpart of the box above, with the same focus, keystroke, validation and
        ' lookup steps, writing to its own label.
        Call ComFocus(Me, txt_Conta_CTB_Adiantamento_Fornecedor, "Código da Conta Contábil Fornecedor.", 1)
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_Fornecedor_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_CTB_Adiantamento_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Conta_CTB_Adiantamento_Fornecedor, 1)
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_Fornecedor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Adiantamento_Fornecedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_CTB_Adiantamento_Fornecedor_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_Fornecedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Adiantamento_Fornecedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_CTB_Adiantamento_Fornecedor_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Adiantamento_Fornecedor.Validating
        Try
            ' Same early exit as the other boxes: a value equal to txt_DescCampo skips the lookup
            ' and leaves the label untouched.
            If txt_Conta_CTB_Adiantamento_Fornecedor.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_CTB_Adiantamento_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Adiantamento."
                DoEvents()

                Dim rs_Teste As New ADODB.Recordset 'Utilizada para Pesquisar dados
                Dim tb_ComandoSQL As String 'Utilizada para atribuir o Comando Sql para utilizar nesta rotina
                With rs_Teste
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Same statement as the first account box; only the text box the code is read
                    ' from differs, so the company filter applies here too.
                    tb_ComandoSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Adiantamento_Fornecedor.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Teste, tb_ComandoSQL)
                    tb_ComandoSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adiantamento_Fornecedor, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' An unmatched supplier account code holds focus in this box, exactly as
                        ' in the first account box.
                        e.Cancel = True
                    Else
                        lbl_Conta_CTB_Adiantamento_Fornecedor.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adiantamento_Fornecedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs_Teste = Nothing
                End With
            Else
                lbl_Conta_CTB_Adiantamento_Fornecedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adiantamento_Fornecedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Adiantamento_Fornecedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_CTB_Adiantamento_Fornecedor.Click
        Try

            ' Suffix _Adiantamento_Fornecedor ties the lookup result to this supplier account box
            ' instead of the first one.
            frm_Nome = Me.Name & "_Adiantamento_Fornecedor" 'Nome do Formulário de Retorno
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False) 'Chamar a tela

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Exterior_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_CTB_Exterior.GotFocus
        ' This box passes 1 to ComFocus, as the other account boxes do.
        Call ComFocus(Me, txt_Conta_CTB_Exterior, "Código da Conta Contábil Fornecedor.", 1)
    End Sub

    Private Sub txt_Conta_CTB_Exterior_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_CTB_Exterior.LostFocus
        Call SemFocus(Me, txt_Conta_CTB_Exterior, 1)
    End Sub

    Private Sub txt_Conta_CTB_Exterior_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Exterior.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' This box's lookup button is btn_Conta_CTB_Exterior_Diversos, so the search key
                ' calls that handler.
                btn_Conta_CTB_Exterior_Diversos_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Exterior_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Exterior.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validation follows the other account boxes step for step, reading txt_Conta_CTB_Exterior and
    ''' writing the description into lbl_Conta_CTB_Exterior.
    ''' </summary>
    Private Sub txt_Conta_CTB_Exterior_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Exterior.Validating
        Try
            If txt_Conta_CTB_Exterior.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_CTB_Exterior.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Adiantamento."
                DoEvents()

                Dim rs_Teste As New ADODB.Recordset 'Utilizada para Pesquisar dados
                Dim tb_ComandoSQL As String 'Utilizada para atribuir o Comando Sql para utilizar nesta rotina
                With rs_Teste
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For code 2101 and company 1 the statement ends in WHERE CD_CONTA = 2101 AND
                    ' CD_EMPRESA = 1.
                    tb_ComandoSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Exterior.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Teste, tb_ComandoSQL)
                    tb_ComandoSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Exterior, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_CTB_Exterior.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Exterior, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs_Teste = Nothing
                End With
            Else
                lbl_Conta_CTB_Exterior.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Exterior, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Exterior_Diversos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_CTB_Exterior_Diversos.Click
        Try

            ' The stored suffix is _CTB_Exterior, not the button's full name, so any comparison
            ' against frm_Nome has to use this exact text.
            frm_Nome = Me.Name & "_CTB_Exterior" 'Nome do Formulário de Retorno
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False) 'Chamar a tela

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The receivable write-off classification box gets only a focus hint, a keystroke filter and
    ''' the focus exit, with no lookup or Validating step.
    ''' </summary>
    Private Sub txt_Classificacao_Pesquisa_CTB_Baixa_CR_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Classificacao_Pesquisa_CTB_Baixa_CR.GotFocus
        Call ComFocus(Me, txt_Classificacao_Pesquisa_CTB_Baixa_CR, "Classificação CTB Baixa Contas a Receber.", 0)
    End Sub

    Private Sub txt_Classificacao_Pesquisa_CTB_Baixa_CR_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao_Pesquisa_CTB_Baixa_CR.KeyPress
        ' A semicolon skips Numeros and is always kept as typed, whatever Numeros would do with
        ' it; every other character goes through the same filter as the code boxes.
        If e.KeyChar <> ";" Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Classificacao_Pesquisa_CTB_Baixa_CR_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Classificacao_Pesquisa_CTB_Baixa_CR.LostFocus
        Call SemFocus(Me, txt_Classificacao_Pesquisa_CTB_Baixa_CR, 1)
    End Sub

    Private Sub txt_Classificacao_Pesquisa_CTB_Baixa_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao_Pesquisa_CTB_Baixa_CP.GotFocus
        Call ComFocus(Me, txt_Classificacao_Pesquisa_CTB_Baixa_CP, "Classificação CTB Baixa Contas a Pagar.", 0)
    End Sub

    Private Sub txt_Classificacao_Pesquisa_CTB_Baixa_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao_Pesquisa_CTB_Baixa_CP.KeyPress
        ' Same semicolon exception as the receivable box: ';' is kept and every other key goes
        ' through Numeros.
        If e.KeyChar <> ";" Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Classificacao_Pesquisa_CTB_Baixa_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao_Pesquisa_CTB_Baixa_CP.LostFocus
        Call SemFocus(Me, txt_Classificacao_Pesquisa_CTB_Baixa_CP, 1)
    End Sub

#Region "Histórico Padrão - CHQ Emitidos"

    ''' <summary>
    ''' The default history for issued cheques repeats the CP history pattern: the same hint style,
    ''' search key, keystroke filter, active-history query and histories lookup form.
    ''' </summary>
    Private Sub txt_Historico_CTB_Padrao_CHQ_Emitido_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Historico_CTB_Padrao_CHQ_Emitido.GotFocus

        Call ComFocus(Me, txt_Historico_CTB_Padrao_CHQ_Emitido, "Código do Histórico Padrão Cheques Emitidos.", 0)

    End Sub

    Private Sub txt_Historico_CTB_Padrao_CHQ_Emitido_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Historico_CTB_Padrao_CHQ_Emitido.LostFocus

        Call SemFocus(Me, txt_Historico_CTB_Padrao_CHQ_Emitido, 1)

    End Sub

    Private Sub txt_Historico_CTB_Padrao_CHQ_Emitido_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_CTB_Padrao_CHQ_Emitido.KeyDown
        Try
            ' The search key opens the histories lookup for this box through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_CTB_Padrao_CHQ_Emitido_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_CTB_Padrao_CHQ_Emitido_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_CTB_Padrao_CHQ_Emitido.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same three outcomes as the CP history check, writing the description into
    ''' lbl_Historico_CTB_Padrao_CHQ_Emitido.
    ''' </summary>
    Private Sub txt_Historico_CTB_Padrao_CHQ_Emitido_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_CTB_Padrao_CHQ_Emitido.Validating
        Try
            If txt_Historico_CTB_Padrao_CHQ_Emitido.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Historico_CTB_Padrao_CHQ_Emitido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                DoEvents()

                Dim rs_Teste As New ADODB.Recordset 'Utilizada para Pesquisar dados
                Dim tb_ComandoSQL As String 'Utilizada para atribuir o Comando Sql para utilizar nesta rotina
                With rs_Teste
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For an input of 7 the statement ends in WHERE CD_HISTORICO = 7 AND X_ATIVO =
                    ' 1, so only active histories are accepted.
                    tb_ComandoSQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_CTB_Padrao_CHQ_Emitido.Text & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Teste, tb_ComandoSQL)
                    tb_ComandoSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CTB_Padrao_CHQ_Emitido, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' An unknown or inactive code keeps focus in this box until it is
                        ' corrected or cleared.
                        e.Cancel = True
                    Else
                        lbl_Historico_CTB_Padrao_CHQ_Emitido.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CTB_Padrao_CHQ_Emitido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs_Teste = Nothing
                End With
            Else
                lbl_Historico_CTB_Padrao_CHQ_Emitido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CTB_Padrao_CHQ_Emitido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_CTB_Padrao_CHQ_Emitido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_CTB_Padrao_CHQ_Emitido.Click
        Try

            ' Suffix _Historico_CTB_Padrao_CHQ_Emitido identifies this box among the several that
            ' open the histories lookup form.
            frm_Nome = Me.Name & "_Historico_CTB_Padrao_CHQ_Emitido" 'Nome do Formulário de Retorno
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False) 'Chamar a tela

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Conta Corrente Padrão - CHQ Emitidos"

    Private Sub txt_Conta_Corrente_Padrao_CHQ_Emitido_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_Corrente_Padrao_CHQ_Emitido.GotFocus

        ' The default checking-account box for issued cheques passes 0 to ComFocus, like the
        ' history boxes.
        Call ComFocus(Me, txt_Conta_Corrente_Padrao_CHQ_Emitido, "Código da Conta Corrente Padrão Cheque Emitido.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_Padrao_CHQ_Emitido_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_Corrente_Padrao_CHQ_Emitido.LostFocus

        Call SemFocus(Me, txt_Conta_Corrente_Padrao_CHQ_Emitido, 1)

    End Sub
    ''' <summary>
    ''' The name ends in _Baixa, but the Handles clause wires it to
    ''' txt_Conta_Corrente_Padrao_CHQ_Emitido.KeyDown; the Handles clause, not the name, decides
    ''' which event runs a handler.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_CHQ_Emitido_Baixa_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Padrao_CHQ_Emitido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key runs the checking-account button's Click handler directly,
                ' passing the KeyEventArgs as its EventArgs.
                btn_Conta_Corrente_Padrao_CHQ_Emitido_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
