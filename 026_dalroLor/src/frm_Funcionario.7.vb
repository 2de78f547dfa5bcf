' Handles input, focus and validation for the fields of an employee record form. It also opens the
' search, detail and import windows that the form's buttons lead to. Code boxes are checked in
' their Validating handlers with ADODB Recordsets opened on the shared CnBanco connection, and a
' found row fills a description label. A missing row either sets an error through
' frm_Principal.ErrorProvider and cancels the focus change, or resets the form. Search buttons
' first write the calling form's identity into shared variables such as frm_Nome or frm_Chamou and
' then open a shared search form, so that variable must be set before the Centra_* call. Errors in
' most handlers go to Trata_Erros along with the handler's name, which is read by reflection.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each typed character's code is passed to Numeros, and the returned value becomes the key the
    ''' box receives. This handler has no GotFocus partner in this file, unlike most boxes here.
    ''' </summary>
    Private Sub txt_NrMatricula_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrMatricula.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Most boxes here pair this SemFocus call on leaving with a ComFocus call on entry, always
    ''' passing the form and the box itself.
    ''' </summary>
    Private Sub txt_NrMatricula_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMatricula.LostFocus
        SemFocus(Me, txt_NrMatricula, 1)

    End Sub

    ''' <summary>
    ''' ComFocus receives the prompt text for the box, which is different for each field. The
    ''' trailing 0 is the same for every box in this file except txtGerente.
    ''' </summary>
    Private Sub txt_NrCrea_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCrea.GotFocus
        Call ComFocus(Me, txt_NrCrea, "Número do CREA.", 0)

    End Sub

    ''' <summary>
    ''' Letras takes the character itself, not its integer code, so no Convert calls wrap this,
    ''' unlike the Numeros handlers.
    ''' </summary>
    Private Sub txt_NrCrea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCrea.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrCrea_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCrea.LostFocus
        Call SemFocus(Me, txt_NrCrea, 1)

    End Sub

    Private Sub txt_NrCRC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCRC.GotFocus
        ComFocus(Me, txt_NrCRC, "Número Registro CRC Contador.", 0)

    End Sub

    Private Sub txt_NrCRC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCRC.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrCRC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCRC.LostFocus
        SemFocus(Me, txt_NrCRC, 1)

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Looks up the typed code as an employee entity and loads it through Localizar, or warns and
    ''' starts a new record through Novo(0) when no match exists.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' If the box still holds the same text as txt_DescCampo, no query runs. Returning here
            ' also skips the status reset at the end.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' A non-numeric entry, such as an empty box, skips the lookup entirely and only sets
            ' the status text back to "Pronto.".
            If IsNumeric(txt_Codigo.Text) Then
                Dim rsDados As New Recordset, Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                Application.DoEvents()

                With rsDados
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the test
                    ' below depends on. Server-side cursors can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed text is inserted as the number, so typing 15 gives WHERE
                    ' (CD_ENTIDADE = 15) AND (X_FUNCIONARIO = 1). Entities not flagged as
                    ' employees are never found here.
                    Sql = "SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Codigo.Text & ") AND (X_FUNCIONARIO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsDados, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado must hold the found code before Localizar is called,
                        ' because Localizar takes no argument.
                        Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value

                        Call Localizar()

                    Else
                        ' The box is focused, then cleared, then the form is reset. An empty box
                        ' fails IsNumeric, so validating it again does not repeat this message.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

                        txt_Codigo.Text = ""

                        Call Novo(0)

                    End If

                    ' The recordset is closed on both branches before its reference is released.
                    .Close()

                    rsDados = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_ClassificarEntidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClassificarEntidade.Click
        ' Opens the classification window only when lbl_Cod shows a numeric code. The shared
        ' frm_Nome records which form asked.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Classificar_Entidades)

        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Uses the same lbl_Cod guard and frm_Nome hand-off as the classification button, but
        ' opens the change-log search through Centra_Pesquisa.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub btn_InformacoesDaAdmissao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_InformacoesDaAdmissao.Click
        ' Checks txt_Codigo rather than lbl_Cod, and also requires Busca_Count to find at least
        ' one TBL_ENTIDADES row with that code.
        If IsNumeric(txt_Codigo.Text) Then
            If Busca_Count("TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Codigo.Text) > 0 Then
                Call Centra_Detalhamento(frm_Entidades_Funcionario_Salarios, 1)

            End If

        End If

    End Sub

    Private Sub txt_DtValidade_CNH_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade_CNH.GotFocus
        Call ComFocus(Me, txt_DtValidade_CNH, "Data de Validade CNH.", 0)

    End Sub

    Private Sub txt_DtValidade_CNH_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade_CNH.LostFocus
        Call SemFocus(Me, txt_DtValidade_CNH, 1)

    End Sub

    Private Sub txt_DtValidade_CNH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtValidade_CNH.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A non-blank date is passed to Format_Data with its box. A False result cancels the focus
    ''' change, so the user has to correct the date before leaving.
    ''' </summary>
    Private Sub txt_DtValidade_CNH_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtValidade_CNH.Validating
        Try
            If Not Trim(txt_DtValidade_CNH.Text) = "" Then
                If Format_Data(txt_DtValidade_CNH, txt_DtValidade_CNH.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If

            Else
                ' A blank date is accepted, and passing an empty message to Provider_Erro clears
                ' any earlier error mark on the box.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtValidade_CNH, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtValidade_MOPP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade_MOPP.GotFocus
        Call ComFocus(Me, txt_DtValidade_MOPP, "Data de Validade do MOPP.", 0)

    End Sub

    Private Sub txt_DtValidade_MOPP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade_MOPP.LostFocus
        Call SemFocus(Me, txt_DtValidade_MOPP, 1)

    End Sub

    Private Sub txt_DtValidade_MOPP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtValidade_MOPP.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same rules as the CNH date: blank is accepted and clears the error mark, and a date that
    ''' Format_Data rejects keeps focus in the box.
    ''' </summary>
    Private Sub txt_DtValidade_MOPP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtValidade_MOPP.Validating
        Try
            If Not Trim(txt_DtValidade_MOPP.Text) = "" Then
                If Format_Data(txt_DtValidade_MOPP, txt_DtValidade_MOPP.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If

            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtValidade_MOPP, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrCNH_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNH.GotFocus
        Call ComFocus(Me, txt_NrCNH, "Número CNH.", 0)

    End Sub

    Private Sub txt_NrCNH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCNH.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrCNH_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNH.LostFocus
        Call SemFocus(Me, txt_NrCNH, 1)

    End Sub

    Private Sub txt_NrMOPP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMOPP.GotFocus
        Call ComFocus(Me, txt_NrMOPP, "Número MOPP.", 0)

    End Sub

    Private Sub txt_NrMOPP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrMOPP.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrMOPP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMOPP.LostFocus
        Call SemFocus(Me, txt_NrMOPP, 1)

    End Sub

    Private Sub txt_Categoria_CNH_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Categoria_CNH.GotFocus
        Call ComFocus(Me, txt_Categoria_CNH, "Categoria CNH.", 0)

    End Sub

    Private Sub txt_Categoria_CNH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Categoria_CNH.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Categoria_CNH_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Categoria_CNH.LostFocus
        Call SemFocus(Me, txt_Categoria_CNH, 1)

    End Sub

    Private Sub txt_NrRegistro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRegistro.GotFocus
        Call ComFocus(Me, txt_NrRegistro, "Número Folha Registro de Funcionário.", 0)

    End Sub

    Private Sub txt_NrRegistro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRegistro.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrRegistro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRegistro.LostFocus
        Call SemFocus(Me, txt_NrRegistro, 1)

    End Sub

    Private Sub txt_VlComissao_Entrega_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlComissao_Entrega_NF.GotFocus
        Call ComFocus(Me, txt_VlComissao_Entrega_NF, "Valor do Comissão NF.", 0)

    End Sub

    Private Sub txt_VlComissao_Entrega_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlComissao_Entrega_NF.KeyPress
        ' NumerosD also receives the active control's current text, so whether a key is accepted
        ' can depend on what is already typed. Me.ActiveControl is this box while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlComissao_Entrega_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlComissao_Entrega_NF.LostFocus
        Call SemFocus(Me, txt_VlComissao_Entrega_NF, 1)

    End Sub

    ''' <summary>
    ''' Skips formatting when the box still holds the same text as txt_DescCampo. Otherwise
    ''' Formata_Campos runs for the form as a whole, not just for this box.
    ''' </summary>
    Private Sub txt_VlComissao_Entrega_NF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlComissao_Entrega_NF.Validating
        Try
            If txt_VlComissao_Entrega_NF.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Exception As System.Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Unlike the other buttons, this one records the caller in frm_Chamou rather than frm_Nome
        ' before it opens the import window.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)

        End If

    End Sub

    Private Sub txt_DDD_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Celular.GotFocus
        ' Here the focus helpers are wrapped in Try, so an exception raised in ComFocus or
        ' SemFocus goes to Trata_Erros instead of escaping the event.
        Try
            Call ComFocus(Me, txt_DDD_Celular, "Número do DDD do Celular.", 0)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DDD_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD_Celular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DDD_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Celular.LostFocus
        Try
            Call SemFocus(Me, txt_DDD_Celular, 1)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Operadora_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operadora_Celular.GotFocus
        Call ComFocus(Me, txt_Operadora_Celular, "Operadora do Celular.", 0)

    End Sub

    Private Sub txt_Operadora_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operadora_Celular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Operadora_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operadora_Celular.LostFocus
        Call SemFocus(Me, txt_Operadora_Celular, 1)

    End Sub

    ''' <summary>
    ''' Looks up a mobile operator by numeric code and shows its name in lbl_Operadora_Celular.
    ''' </summary>
    Private Sub txt_Operadora_Celular_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operadora_Celular.Validating
        Try
            If txt_Operadora_Celular.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Operadora_Celular.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operadora Celular."

                Application.DoEvents()

                Dim rsPesquisa As New Recordset, Sql As String

                With rsPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_OPERADORA FROM DBO.TBL_OPERADORAS_CELULAR WHERE CD_OPERADORA = " & txt_Operadora_Celular.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsPesquisa, Sql)

                    Sql = String.Empty

                    ' No row sets an error message on the box and cancels validation, so focus
                    ' stays until the code is valid or the box is no longer numeric.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' A match puts DS_OPERADORA in the label and clears the error mark.
                        lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    rsPesquisa = Nothing
                End With
            Else
                ' A non-numeric entry, including an empty box, clears both the label and the error
                ' mark without cancelling, so the field can be left blank.
                lbl_Operadora_Celular.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Operadora_Celular_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operadora_Celular.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq calls the search button's click handler
            ' directly, passing the KeyEventArgs along as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Operadora_Celular_Click(sender, e)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Operadora_Celular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operadora_Celular.Click
        Try
            ' The suffix appended to Me.Name tells the shared search form which field it was
            ' opened for. Other searches on this form use different suffixes.
            frm_Nome = Me.Name & "_Operadora_Celular"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Funcionario_Operadora_Celular", False, False)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtGerente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGerente.GotFocus
        ' Unlike the other boxes here, this passes 1 to ComFocus and True to Letras (in the
        ' KeyPress handler below).
        Call ComFocus(Me, txtGerente, "Código do Cliente.", 1)

    End Sub

    Private Sub txtGerente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGerente.LostFocus
        Call SemFocus(Me, txtGerente, 1)

    End Sub

    Private Sub txtGerente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGerente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    Private Sub btnGerente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGerente.Click
        Try
            frm_Nome = Me.Name & "_Gerente"
            ' The caption of the shared frm_PesqEntidades is changed before it is shown, and the
            ' changed caption stays on that shared instance afterwards.
            frm_PesqEntidades.Text = "Pesquisa Gerentes"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Funcionario", False, False)

        Catch Exception As System.Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtGerente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGerente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btnGerente_Click(sender, e)

        Catch Exception As System.Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Expediente_Click(sender As Object, e As EventArgs) Handles btn_Expediente.Click
        AbrirPesquisaEntidades()

    End Sub

    Private Sub AbrirPesquisaEntidades()
        Try
            ' This frm_Nome value is a fixed string that does not depend on Me.Name.
            ' "frm_Departamentos" is passed to Centra_Pesquisa as its second argument.
            frm_Nome = "frm_FuncionariosExpediente_Expediente"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)

        Catch Exception As System.Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Expediente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Expediente.Validating
        ' Never sets e.Cancel, so focus always leaves the box. An unknown code is handled by
        ' clearing the box instead.
        ValidarCodigo()

    End Sub

    Private Sub ValidarCodigo()
        ' An empty box clears the error mark and the description, so a schedule code is optional.
        If String.IsNullOrEmpty(txt_Expediente.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Expediente, "", ErrorIconAlignment.MiddleLeft)

            txt_Expediente.Text = ""
            lbl_descricao.Text = ""
            Return

        End If

        Dim codigo = ObterCodigo()
        ' ValidarCodigo treats any result of 0 or less as an unknown code. For example, "abc"
        ' fails TryParse, ObterCodigo returns 0, the message "Este código não existe" is set, and
        ' the box is cleared.
        If codigo <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Expediente, "Este código não existe", ErrorIconAlignment.MiddleLeft)

            txt_Expediente.Text = ""
            lbl_descricao.Text = ""
            Return

        End If

        Provider_Erro(frm_Principal.ErrorProvider, txt_Expediente, "", ErrorIconAlignment.MiddleLeft)

        ' ObterDescricao parses the box again, so it has to run while the typed text is still
        ' there. The next line then rewrites the box with the parsed code, so an entry of "007"
        ' whose row has ID 7 is shown as "7".
        lbl_descricao.Text = ObterDescricao()
        txt_Expediente.Text = codigo

    End Sub

    Private Function ObterCodigo() As Integer
        Dim codigoDigitado As Integer
        ' Integer.TryParse also rejects values outside the Integer range, which makes them unknown
        ' codes instead of raising an error.
        If Not Integer.TryParse(txt_Expediente.Text, codigoDigitado) Then Return 0

        ' The query is built from the parsed integer, not from the raw text, so only a numeric
        ' value reaches the SQL.
        Return retornarValorConsulta(Of Integer)(String.Format("SELECT ID FROM TBL_FUNCIONARIOS_EXPEDIENTE WHERE ID = {0}", codigoDigitado), 0, False)

    End Function

    Private Function ObterDescricao() As String
        Dim codigoDigitado As Integer
        ' Returns Nothing for text that cannot be parsed. ValidarCodigo only calls this after
        ' ObterCodigo has returned a positive code.
        If Not Integer.TryParse(txt_Expediente.Text, codigoDigitado) Then Return Nothing

        Return retornarValorConsulta(Of String)(String.Format("SELECT DS_FUNCIONARIOS_EXPEDIENTE FROM TBL_FUNCIONARIOS_EXPEDIENTE WHERE ID = {0}", codigoDigitado), Nothing, False)

    End Function

    ''' <summary>
    ''' Accepts only entities that are flagged both as employees and as active, and puts the name in
    ''' lbl_Gerente.
    ''' </summary>
    Private Sub txtGerenteValidating(sender As Object, e As CancelEventArgs) Handles txtGerente.Validating
        If txtGerente.Text = txt_DescCampo Then Return

        If IsNumeric(txtGerente.Text) Then
            Dim rsPesquisa As New Recordset, Sql = ""

            With rsPesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txtGerente.Text & " AND X_FUNCIONARIO = 1 AND TBL_ENTIDADES.X_ATIVO = 1 "

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsPesquisa, Sql)

            With rsPesquisa
                Sql = String.Empty

                ' No matching active employee sets an error and cancels, so focus stays in the
                ' box.
                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtGerente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Gerente.Text = .Fields("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txtGerente, "", ErrorIconAlignment.MiddleLeft)

                End If

                .Close()

            End With

            rsPesquisa = Nothing
        Else
            ' A non-numeric entry only clears lbl_Gerente and does not change the error mark.
            lbl_Gerente.Text = ""

        End If

    End Sub

    Private Sub btn_Feriados_Folgas_Click(sender As Object, e As EventArgs) Handles btn_Feriados_Folgas.Click
        ' The detail flag is always set. The code is copied only when txt_Codigo is numeric, so
        ' otherwise the form keeps whatever CodigoTabelaFuncionariosExpedientes it already had.
        frm_FuncionariosExpediente_FeriadosFolgas.DetalhamentoFuncionario = True
        If IsNumeric(txt_Codigo.Text) Then frm_FuncionariosExpediente_FeriadosFolgas.CodigoTabelaFuncionariosExpedientes = CInt(txt_Codigo.Text)

        AbrirTelaDetalhamento(frm_FuncionariosExpediente_FeriadosFolgas)

    End Sub

    Private Sub txtCadastroProfissionalCidasc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadastroProfissionalCidasc.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub btnBuscarCep_Click(sender As Object, e As EventArgs) Handles btnBuscarCep.Click
        Try
            If ValidarCamposBuscaCep() Then
                ' The city label is split at its first "/" using 1-based Mid. For "ABC/XY",
                ' IndexOf gives 3, so the first argument is Mid from position 5 ("XY") and the
                ' second is the first 3 characters ("ABC"). A label with no "/" makes the second
                ' Mid length -1, which throws, and the Catch below then reports it.
                Using frmPesquisar As New frmBuscarCep(Mid(lbl_Cidade.Text, lbl_Cidade.Text.IndexOf("/") + 2, lbl_Cidade.Text.Length), Mid(lbl_Cidade.Text, 1, lbl_Cidade.Text.IndexOf("/")), txt_Endereco.Text)
                ' The dialog is handed this form before it is shown modally. Using disposes it
                ' after ShowDialog returns.
                frmPesquisar.FormOrigem = Me

                frmPesquisar.ShowDialog()
                End Using

            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Endereco_TextChanged(sender As Object, e As EventArgs) Handles txt_Endereco.TextChanged
        ' Only edits to the address refresh the button state here. The click handler checks the
        ' same conditions again, in case the city has changed since.
        ValidarBotaoBuscarCep()

    End Sub

    Private Sub ValidarBotaoBuscarCep()
        btnBuscarCep.Enabled = ValidarCamposBuscaCep()

    End Sub

    Private Function ValidarCamposBuscaCep() As Boolean
        ' Requires a city code, a city label and an address of at least 4 characters. "Rua" leaves
        ' the button off, while "Rua A" turns it on.
        Return Not String.IsNullOrEmpty(txt_Cidade.Text) AndAlso Not String.IsNullOrEmpty(lbl_Cidade.Text) AndAlso txt_Endereco.Text.Length > 3

    End Function

    Private Sub AbrirTelaDetalhamento(formulario As Form)
        Const MensagemAlerta = "É necessário selecionar um registro para acessar este detalhamento"

        ' The warning is shown only when the code is non-numeric and btn_Editar is also disabled.
        ' While btn_Editar is enabled, the detail form opens even if there is no numeric code.
        If Not IsNumeric(txt_Codigo.Text) AndAlso Not btn_Editar.Enabled Then
            MessageBox.Show(Me, MensagemAlerta, "Alerta!", MessageBoxButtons.OK, MessageBoxIcon.Hand)

            Exit Sub
        End If

        Call CentraMDIFilho_Modal(formulario)

    End Sub

End Class
