' Collects optional search criteria for appointments and, when the search key is pressed, turns
' them into a SQL WHERE fragment left in the shared txt_DescCampo, after which the form closes.
' Code boxes for entity, user, department, budget and service order are checked against their
' tables in Validating handlers. Each handler either shows the found description in a label or
' flags an error and holds focus. The toolbar buttons do not act directly: they send the matching
' shortcut key through SendKeys so the form's KeyDown handler does the work. Lookup buttons set
' the shared frm_Nome before opening a search form, and the form copies frm_Nome into its own
' field when it is shown.
Imports ADODB
Public Class frm_Agenda_Compromissos_Filtro

    ''' <summary>
    ''' Holds the value the shared frm_Nome had when this form was shown; the lookup buttons below
    ''' overwrite frm_Nome later, so this copy keeps the earlier value.
    ''' </summary>
    Private frm_Detalhamento As String

    ''' <summary>
    ''' Points the menu bar and its three buttons at the main form's image list by fixed position,
    ''' so the pictures follow whatever images sit at indexes 20, 7 and 9 there; an index outside
    ''' the list raises an error that is reported through Trata_Erros instead of stopping the load.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the closed form to Libera_Form; the search key sets txt_DescCampo before it calls
    ''' Close, so the filter is already in place when this runs.
    ''' </summary>
    Private Sub frm_Agenda_Compromissos_Filtro_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the two shortcut keys that end the form. The search key without Shift rebuilds
    ''' txt_DescCampo from scratch and closes; the exit key without Shift closes without touching
    ''' txt_DescCampo, so it keeps whatever value it held before.
    ''' </summary>
    Private Sub frm_Agenda_Compromissos_Filtro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Starts from a condition that any row with a positive code meets, so each later
                ' term can simply be appended with AND.
                txt_DescCampo = "(CD_COMPROMISSO > 0)"
                ' A code is added only when IsNumeric accepts the box, and its value goes into the
                ' condition in invariant form. Terms come in this order: entity, user, department, date,
                ' budget, order. Example: entity 15 and user 3 give "(CD_COMPROMISSO > 0) AND
                ' (CD_ENTIDADE = 15) AND (CD_USUARIO_COMPROMISSO = 3)".
                If IsNumeric(txt_Entidade.Text) Then txt_DescCampo = txt_DescCampo & " AND (CD_ENTIDADE = " & CDbl(txt_Entidade.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                If IsNumeric(txt_Usuario_Compromisso.Text) Then txt_DescCampo = txt_DescCampo & " AND (CD_USUARIO_COMPROMISSO = " & CDbl(txt_Usuario_Compromisso.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                If IsNumeric(txt_Departamento.Text) Then txt_DescCampo = txt_DescCampo & " AND (CD_DEPARTAMENTO = " & CDbl(txt_Departamento.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                ' The date adds a term only when IsDate accepts the box; it is written as
                ' yyyy-MM-dd text and turned into a DATETIME on the server by CONVERT, so the
                ' literal does not depend on the client's regional date settings.
                If IsDate(txt_DtEmissao.Text) Then
                    txt_DescCampo = txt_DescCampo & " AND (DT_COMPROMISSO = CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy-MM-dd") & "', 102))"
                End If
                If IsNumeric(txtOrcamento.Text) Then txt_DescCampo = txt_DescCampo & " AND (CD_ORCAMENTO = " & CDbl(txtOrcamento.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                If IsNumeric(txtOrdemServico.Text) Then txt_DescCampo = txt_DescCampo & " AND (CD_ORDEM_SERVICO = " & CDbl(txtOrdemServico.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                ' The free-text term is built only for non-blank text; cmb_Campos picks the column
                ' and cmb_Metodo picks the match style. Single quotes are doubled so they stay
                ' inside the SQL literal: typing d'agua with method 0 on Assunto gives (DS_ASSUNTO
                ' Like 'd''agua%').
                If Trim(txt_Texto.Text) <> "" Then
                    Select Case cmb_Campos.SelectedIndex
                        ' Field 0 appends nothing here, so text typed while this field is chosen
                        ' leaves the filter unchanged.
                        Case 0

                        Case 1 '//Assunto
                            ' Method index 0 puts % only at the end, a prefix match; any other
                            ' method puts % on both sides, so the text may appear anywhere in the
                            ' column. The same rule repeats for Local and Observação.
                            If cmb_Metodo.SelectedIndex = 0 Then
                                txt_DescCampo = txt_DescCampo & " AND (DS_ASSUNTO Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            Else
                                txt_DescCampo = txt_DescCampo & " AND (DS_ASSUNTO Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            End If
                        Case 2 '//Local
                            If cmb_Metodo.SelectedIndex = 0 Then
                                txt_DescCampo = txt_DescCampo & " AND (DS_LOCAL Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            Else
                                txt_DescCampo = txt_DescCampo & " AND (DS_LOCAL Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            End If
                        Case 3 '//Observação...
                            If cmb_Metodo.SelectedIndex = 0 Then
                                txt_DescCampo = txt_DescCampo & " AND (DS_OBS Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            Else
                                txt_DescCampo = txt_DescCampo & " AND (DS_OBS Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            End If
                    End Select
                End If
                ' When nothing was appended the starting condition is dropped, so an empty
                ' txt_DescCampo means no criterion was chosen rather than a condition that matches
                ' every row.
                If txt_DescCampo = "(CD_COMPROMISSO > 0)" Then txt_DescCampo = ""
                Me.Close()
            End If
            ' Closing with the exit key skips the filter builder entirely.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each key typed on the form, together with the form, to Enter_Tab.
    ''' </summary>
    Private Sub frm_Agenda_Compromissos_Filtro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the form up in a fixed order: menu tips, button images, saved form settings, then
    ''' Cria_TxtFoco. All four share one Try block, so a failure in one step is reported and the
    ''' steps after it are skipped.
    ''' </summary>
    Private Sub frm_Agenda_Compromissos_Filtro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' The Executar button does not build the filter itself; it sends the key named by
    ''' Busca_Descricao_Tecla for Cd_Pesquisar, wrapped in braces as SendKeys expects, and the
    ''' KeyDown handler above does the work. Changing Cd_Pesquisar therefore moves both the shortcut
    ''' and the button.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Help works the same way: the button only sends the Cd_Ajuda key, and no handler in this form
    ''' tests for that key.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Cd_Sair key so the exit path in KeyDown closes the form, leaving txt_DescCampo as
    ''' it was.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Captures whatever frm_Nome holds when the form first appears, before any lookup button here
    ''' replaces it with this form's own name.
    ''' </summary>
    Private Sub frm_Agenda_Compromissos_Filtro_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            frm_Detalhamento = frm_Nome
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub
    Private Sub txtOrdemServico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                   Handles txtOrdemServico.GotFocus
        ' ComFocus gets the box, its hint text and a flag; the flag is 1 for the entity, user,
        ' budget and service order boxes and 0 for the date and department boxes.
        ComFocus(Me, txtOrdemServico, "Código da Ordem.", 1)
    End Sub


    Private Sub txtOrdemServico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txtOrdemServico.LostFocus
        SemFocus(Me, txtOrdemServico, 1)
    End Sub


    Private Sub txtOrdemServico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                           Handles txtOrdemServico.KeyPress
        ' Replaces the typed character with the one NumerosP returns for its character code, so
        ' which keys this box accepts is decided entirely by NumerosP.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txtOrdemServico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txtOrdemServico.KeyDown
        Try
            ' The lookup shortcut opens the same search form as the button beside the box by
            ' calling its click handler directly.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnOrdemServico_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed service order code against TBL_ORDEM_SERVICO before focus can leave. A
    ''' numeric code with no row flags the box and sets e.Cancel, which keeps focus in it; a found
    ''' row shows the client name and clears the error. Text that IsNumeric rejects, including an
    ''' empty box, clears both label and error and is let through, so the box stays optional.
    ''' </summary>
    Private Sub txtOrdemServico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
         Handles txtOrdemServico.Validating
        Try
            If txtOrdemServico.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txtOrdemServico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem."
                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                Application.DoEvents()
                Dim Tabela As New Recordset, strSQL As String
                With Tabela
                    .ActiveConnection = CnBanco
                    ' 3 is adUseClient; a client-side cursor fetches the rows so RecordCount
                    ' returns a real count, which the zero test below relies on.
                    .CursorLocation = 3
                    strSQL = "SELECT CD_ORDEM, DS_CLIENTE FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORDEM = " & txtOrdemServico.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, strSQL)
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrdemServico, "Nenhuma Ordem com este Código.",
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Concatenating with an empty string turns a null DS_CLIENTE into empty
                        ' label text instead of an invalid cast.
                        lblOrdemServico.Text = .Fields("DS_CLIENTE").Value & ""
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrdemServico, "",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lblOrdemServico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtOrdemServico, "",
                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Sets frm_Nome to this form's bare name before Centra_Pesquisa opens the service order
    ''' search; the entity and budget buttons do the same with their own search forms.
    ''' </summary>
    Private Sub btnOrdemServico_Click(sender As Object, e As System.EventArgs) Handles btnOrdemServico.Click
        Try
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    Private Sub txtOrcamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                   Handles txtOrcamento.GotFocus
        ComFocus(Me, txtOrcamento, "Código do Orçamento.", 1)
    End Sub


    Private Sub txtOrcamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txtOrcamento.LostFocus
        SemFocus(Me, txtOrcamento, 1)
    End Sub


    Private Sub txtOrcamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                           Handles txtOrcamento.KeyPress
        ' Same NumerosP key filter as the other code boxes.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txtOrcamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txtOrcamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnOrcamento_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnOrcamento_Click(sender As Object, e As System.EventArgs) Handles btnOrcamento.Click
        Try
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqOrcamentos, "frm_Orcamentos")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the service order box, against TBL_ORCAMENTOS. No description column
    ''' is read, so a found row labels the box with the word Orçamento and the returned code, for
    ''' example code 42 shows Orçamento 42.
    ''' </summary>
    Private Sub txtOrcamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
         Handles txtOrcamento.Validating
        Try
            If txtOrcamento.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txtOrcamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamento."
                Application.DoEvents()
                Dim Tabela As New Recordset, strSQL As String
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    strSQL = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & txtOrcamento.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, strSQL)
                    ' No matching budget keeps focus in the box until the code is corrected or
                    ' cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrcamento, "Nenhum orçamento com este Código.",
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lblOrcamento.Text = "Orçamento " & .Fields("CD_ORCAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrcamento, "",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lblOrcamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtOrcamento, "",
                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub


    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                            Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                 Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Same lookup pattern against TBL_ENTIDADES; the label takes DS_ENTIDADE directly, without the
    ''' empty-string concatenation used for the service order client.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                            Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim Tabela As New Recordset, strSQL As String
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, strSQL)
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", _
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", _
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", _
                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search with frm_Nome set to this form's name, as the Cd_Campo_Pesq key does
    ''' from the box.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                     Handles txt_DtEmissao.GotFocus
        ' The date box passes flag 0 to ComFocus but 1 to SemFocus, unlike the code boxes, which
        ' pass 1 to both.
        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub


    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                    Handles txt_DtEmissao.LostFocus
        SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                  Handles txt_DtEmissao.KeyPress
        ' The date box filters keys through Numeros rather than NumerosP, the same filter the
        ' department box uses.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date box shows the required-date message but does not set e.Cancel, so focus still
    ''' leaves; the filter builder then adds no date term because IsDate rejects empty text.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                                 Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data do Compromisso é Obrigatório.", _
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Whitespace-only text passes the empty test above but fails this one, so it gets
                ' neither the message nor a format check.
                If Trim(txt_DtEmissao.Text) <> "" Then
                    ' Format_Data receives the box and its text; focus is held only when it
                    ' returns False.
                    If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Departamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                     Handles txt_Departamento.GotFocus
        ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub


    Private Sub txt_Departamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                    Handles txt_Departamento.LostFocus
        SemFocus(Me, txt_Departamento, 1)
    End Sub

    Private Sub txt_Departamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txt_Departamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Departamento_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_Departamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                  Handles txt_Departamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup pattern against TBL_DEPARTAMENTOS; only DS_DEPARTAMENTO is selected, since the
    ''' label needs nothing else.
    ''' </summary>
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                                 Handles txt_Departamento.Validating
        Try
            If txt_Departamento.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Departamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                Application.DoEvents()
                Dim Tabela As New Recordset, strSQL As String
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    strSQL = "SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, strSQL)
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro com este Código.", _
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", _
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", _
                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The department and user buttons both open frm_PesqPadrao and set frm_Nome to this form's
    ''' name plus a different suffix, _Departamentos here and _Usuarios below, while buttons with
    ''' their own search forms use the bare name.
    ''' </summary>
    Private Sub btn_Departamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Departamento.Click
        Try
            frm_Nome = Me.Name & "_Departamentos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Usuario_Compromisso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                  Handles txt_Usuario_Compromisso.GotFocus
        ComFocus(Me, txt_Usuario_Compromisso, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Usuario_Compromisso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                           Handles txt_Usuario_Compromisso.LostFocus
        SemFocus(Me, txt_Usuario_Compromisso, 1)
    End Sub
    Private Sub txt_Usuario_Compromisso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                           Handles txt_Usuario_Compromisso.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Usuario_Compromisso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txt_Usuario_Compromisso.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Usuario_Compromisso_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern against TBL_USUARIOS, showing the user's DS_LOGIN in the label when the
    ''' code exists.
    ''' </summary>
    Private Sub txt_Usuario_Compromisso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
         Handles txt_Usuario_Compromisso.Validating

        Try
            If txt_Usuario_Compromisso.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Usuario_Compromisso.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Application.DoEvents()
                Dim Tabela As New Recordset, strSQL As String
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    strSQL = "SELECT CD_CODUSUARIO, DS_LOGIN FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & txt_Usuario_Compromisso.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, strSQL)
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "Nenhum Registro com este Código.",
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Usuario_Compromisso.Text = .Fields("DS_LOGIN").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lbl_Usuario_Compromisso.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "",
                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Usuario_Compromisso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Usuario_Compromisso.Click
        Try
            frm_Nome = Me.Name & "_Usuarios"
            ' Same search form as the department button; only the frm_Nome suffix and the name
            ' passed to Centra_Pesquisa differ.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Filters typing in the search text by the chosen field: field 0 goes through Numeros, fields
    ''' 1 and 2 through Letras with False, and field 3 has no filter. Any other index, including -1
    ''' when nothing is selected, also lets every key through.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 1, 2 '// Assunto/local
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Field 0 gets no match style in the filter builder, so the method combo is disabled for it
    ''' and enabled for any other field. The text box is cleared and focused on each change, so
    ''' typed text always passed the key filter of the field now chosen.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


End Class
