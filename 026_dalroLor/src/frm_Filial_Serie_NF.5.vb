' Handles the screen that edits an invoice series for a company branch. On load it applies user
' permissions and form settings, attaches the TbSerie_NF recordset to the shared connection, shows
' the AIDF import button only for certain NFS-e software, and then calls Novo(0). Each input field
' follows the same pattern: GotFocus and LostFocus pass the field to ComFocus and SemFocus,
' KeyPress filters keys through Funcoes.Numeros or Funcoes.Letras, and Validating sets or clears a
' message on frm_Principal.ErrorProvider. FormClosing later uses those pending messages to decide
' whether the form may close. The branch and Sintegra fields look up their description in the
' database, and the search buttons record this form's name in Variaveis.frm_Nome before opening a
' search form.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios.Funcoes

Partial Public Class frm_Filial_Serie_NF
    Inherits Form

    ''' <summary>
    ''' Setup runs in a fixed order: permissions, menu hints, images and form settings come first,
    ''' the recordset is connected next, and Novo(0) runs last, after the connection exists. Any
    ''' exception goes to Trata_Erros with the method name appended, so the form still opens.
    ''' </summary>
    Private Sub frm_Filial_Serie_NF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Procedures.Cria_TxtFoco(Me)
            ' A client-side cursor lets ADO report an exact RecordCount for this recordset.
            TbSerie_NF.ActiveConnection = ConexaoBd.CnBanco
            TbSerie_NF.CursorLocation = CursorLocationEnum.adUseClient

            ' Reads DS_SOFTWARE_NFSE from SEL_EMPRESAS_FILIAIS for the current branch in
            ' Variaveis.Codigo_Filial. The result is kept in Modulo_Recepcao_NFSe for the rest of
            ' the form.
            Modulo_Recepcao_NFSe = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_SOFTWARE_NFSE", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
            ' A blank or whitespace-only value hides the import button and its separator, the same
            ' as any unlisted software.
            If Not Trim(Modulo_Recepcao_NFSe) = "" Then
                ' Only an exact match counts. For example, "SIAPPA" shows the button, but "
                ' SIAPPA" with a leading space passes the Trim test above, fails this comparison
                ' and hides it.
                If Modulo_Recepcao_NFSe = "GOVERNA" OrElse Modulo_Recepcao_NFSe = "SIAPPA" Then
                    btn_Importar_AIDF.Visible = True
                    ToolStripSeparator1.Visible = True
                Else
                    btn_Importar_AIDF.Visible = False
                    ToolStripSeparator1.Visible = False
                End If
            Else
                btn_Importar_AIDF.Visible = False
                ToolStripSeparator1.Visible = False
            End If

            Call Novo(0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The unsaved-record prompt appears only for users whose X_Alterar permission is True. A
    ''' disabled btn_Editar is treated as a record still being edited.
    ''' </summary>
    Private Sub frm_Filial_Serie_NF_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Dim I As Integer
                    ' AbortRetryIgnore (2) OR OkCancel (1) gives 3, which is the YesNoCancel
                    ' style. With DefaultButton3, Cancel is the default button, and the result is
                    ' compared with vbCancel, vbYes and vbNo.
                    I = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    If I = vbCancel Then
                        ' Cancel keeps the form open and skips the ErrorProvider check below.
                        e.Cancel = True
                        Exit Sub
                    End If

                    If I = vbYes Then
                        ' After saving, closing still depends on the ErrorProvider check at the
                        ' end.
                        Call Gravar(0)
                    ElseIf I = vbNo Then
                        ' Clearing all messages lets the check below allow the close when the user
                        ' discards changes. When the MDI parent is closing, the form is also
                        ' disposed here.
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End If
                End If
                ' This overwrites e.Cancel, so the close is blocked or allowed by what
                ' Verifica_ErrorProvider returns for this form. This happens even when no prompt
                ' was shown because btn_Editar was enabled.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_UltimaNF_GotFocus(sender As Object, e As EventArgs) Handles txt_UltimaNF.GotFocus
        Call Procedures.ComFocus(Me, txt_UltimaNF, "Número da Última Nota Fiscal.", 0)
    End Sub

    Private Sub txt_UltimaNF_LostFocus(sender As Object, e As EventArgs) Handles txt_UltimaNF.LostFocus
        Call Procedures.SemFocus(Me, txt_UltimaNF, 1)
    End Sub

    Private Sub txt_UltimaNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UltimaNF.KeyPress
        ' The key is passed to Numeros as its character code and the returned code becomes the
        ' typed character, so Numeros decides which keys reach the field.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty or non-numeric text leaves a message on the ErrorProvider but never sets e.Cancel.
    ''' Focus can move on, and the pending message is what blocks closing later.
    ''' </summary>
    Private Sub txt_UltimaNF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UltimaNF.Validating
        If Not IsNumeric(txt_UltimaNF.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UltimaNF, "Número da Última Nota Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            ' Text equal to txt_DescCampo skips validation, so the message state is left as it
            ' was.
            If txt_UltimaNF.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_UltimaNF.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UltimaNF, "Número da Última Nota Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' An empty message removes any earlier error icon from this field.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UltimaNF, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txt_UltimaNSU_GotFocus(sender As Object, e As EventArgs) Handles txt_UltimaNSU.GotFocus
        Call Procedures.ComFocus(Me, txt_UltimaNSU, "Número da Última NSU - Número Sequencial Único.", 0)
    End Sub

    Private Sub txt_UltimaNSU_LostFocus(sender As Object, e As EventArgs) Handles txt_UltimaNSU.LostFocus
        Call Procedures.SemFocus(Me, txt_UltimaNSU, 1)
    End Sub

    Private Sub txt_UltimaNSU_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UltimaNSU.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Works like the last-invoice validation: a non-numeric value is flagged without holding
    ''' focus, and a numeric value clears the flag.
    ''' </summary>
    Private Sub txt_UltimaNSU_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UltimaNSU.Validating
        If Not IsNumeric(txt_UltimaNSU.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UltimaNSU, "Número da Última NSU é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            If txt_UltimaNSU.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_UltimaNSU.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UltimaNSU, "Número da Última NSU é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UltimaNSU, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call Procedures.ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call Procedures.SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The key stored in Variaveis.Cd_Campo_Pesq opens the branch search, exactly as if btn_Filial
    ''' were clicked.
    ''' </summary>
    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a branch code to its name in lbl_Filial. Only an unknown numeric code sets e.Cancel
    ''' and keeps focus in the field. Empty or non-numeric text is flagged but focus can still
    ''' leave.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If ed_Filial.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(ed_Filial.Text) Then
                    ' DoEvents lets the status bar repaint before the query blocks the UI. The
                    ' status text is not reset after the lookup.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb_Consulta As New Recordset
                    Dim Comando As String
                    With Tb_Consulta
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' The query is filtered by both branch code and Variaveis.Codigo_Empresa,
                        ' so a code that belongs to another company counts as not found. For
                        ' example, branch 3 of company 1 gives "CD_FILIAL = 3 AND CD_EMPRESA = 1".
                        Comando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Consulta, Comando)
                        Comando = String.Empty

                        ' With the client cursor, RecordCount 0 means no matching branch. The
                        ' field keeps its error and its focus until a valid code is typed.
                        If .RecordCount = 0 Then
                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        ' The recordset is closed on both branches before being released. An
                        ' exception before this point skips the close and goes to Trata_Erros.
                        .Close()
                        Tb_Consulta = Nothing
                    End With
                Else
                    ' Non-numeric text clears the branch name, so a stale description is not
                    ' shown.
                    lbl_Filial.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' The search form is opened only after this form's name is recorded in
            ' Variaveis.frm_Nome.
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        Call Procedures.ComFocus(Me, txt_Serie, "Nome da Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Letras receives the character and False. The character it returns replaces the typed
        ' one.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        Call Procedures.SemFocus(Me, txt_Serie, 1)
    End Sub

    ''' <summary>
    ''' Only a value that is blank after trimming is flagged, and e.Cancel is never set, so focus
    ''' always moves on.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            If txt_Serie.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Serie.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Nome da Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SPED_GotFocus(sender As Object, e As EventArgs) Handles txt_SPED.GotFocus
        Call Procedures.ComFocus(Me, txt_SPED, "Descrição para o SPED Fiscal.", 0)
    End Sub

    Private Sub txt_SPED_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SPED.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_SPED_LostFocus(sender As Object, e As EventArgs) Handles txt_SPED.LostFocus
        Call Procedures.SemFocus(Me, txt_SPED, 1)
    End Sub

    ''' <summary>
    ''' Same rule as the series name: whitespace-only text is flagged, and any other text clears the
    ''' flag.
    ''' </summary>
    Private Sub txt_SPED_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SPED.Validating
        Try
            If txt_SPED.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_SPED.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SPED, "Descrição do SPED Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SPED, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrSerie_Danfe_GotFocus(sender As Object, e As EventArgs) Handles txt_NrSerie_Danfe.GotFocus
        Call Procedures.ComFocus(Me, txt_NrSerie_Danfe, "Número de Série para Danfe.", 0)
    End Sub

    Private Sub txt_NrSerie_Danfe_LostFocus(sender As Object, e As EventArgs) Handles txt_NrSerie_Danfe.LostFocus
        Call Procedures.SemFocus(Me, txt_NrSerie_Danfe, 1)
    End Sub

    Private Sub txt_NrSerie_Danfe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrSerie_Danfe.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' No Try block here, unlike the other text validations, so an exception propagates to the
    ''' caller.
    ''' </summary>
    Private Sub txt_NrSerie_Danfe_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrSerie_Danfe.Validating
        If txt_NrSerie_Danfe.Text = txt_DescCampo Then Exit Sub

        If Trim(txt_NrSerie_Danfe.Text) = "" Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie_Danfe, "Número de Série para Danfe/NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie_Danfe, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Sintegra_GotFocus(sender As Object, e As EventArgs) Handles txt_Sintegra.GotFocus
        Call Procedures.ComFocus(Me, txt_Sintegra, "Código do Sintegra.", 1)
    End Sub

    Private Sub txt_Sintegra_LostFocus(sender As Object, e As EventArgs) Handles txt_Sintegra.LostFocus
        Call Procedures.SemFocus(Me, txt_Sintegra, 1)
    End Sub

    Private Sub txt_Sintegra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Sintegra.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Enter asks whether to save, with No as the default button (DefaultButton2). Exit Sub then
    ''' returns, so Enter never reaches the search-key check. The search key in this field opens the
    ''' Sintegra search.
    ''' </summary>
    Private Sub txt_Nome_NFVendas_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Nome_NFVendas.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
            Exit Sub
        End If
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Sintegra_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same flow as the branch lookup, but the code is checked against TBL_SINTEGRA_DOCUMENTOS
    ''' alone, with no company filter. Only an unknown numeric code sets e.Cancel.
    ''' </summary>
    Private Sub txt_Sintegra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Sintegra.Validating
        Try
            If txt_Sintegra.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If txt_Sintegra.Text = txt_DescCampo Then Exit Sub
                If Not IsNumeric(txt_Sintegra.Text) Then
                    ' Non-numeric text clears the description label before flagging the field.
                    lbl_Sintegra.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo Sintegra."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb_Consulta As New Recordset
                    Dim Comando As String
                    With Tb_Consulta
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Comando = "SELECT DS_SINTEGRA FROM DBO.TBL_SINTEGRA_DOCUMENTOS WHERE CD_SINTEGRA = " & txt_Sintegra.Text
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Consulta, Comando)
                        Comando = String.Empty

                        ' A missing code keeps focus in the field. A found code copies DS_SINTEGRA
                        ' into lbl_Sintegra and clears the message.
                        If .RecordCount = 0 Then
                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Sintegra.Text = .Fields("DS_SINTEGRA").Value
                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Tb_Consulta = Nothing
                    End With
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sintegra_Click(sender As Object, e As EventArgs) Handles btn_Sintegra.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' Opens frm_PesqSintegra with an empty second argument, unlike the branch search,
            ' which passes "frm_Filial".
            Call Procedures.Centra_Pesquisa(frm_PesqSintegra, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_Cod shows a numeric record code. Otherwise the
        ' click does nothing.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub cmb_Fatura_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Fatura.SelectedValueChanged
        ' The first entry hides the invoice-name field and its label and empties it. Any other
        ' entry shows both, keeping whatever text they held.
        If cmb_Fatura.SelectedIndex = 0 Then
            txt_Nome_Fatura.Visible = False
            lab_Nome_Fatura.Visible = False
            txt_Nome_Fatura.Text = ""
        Else
            txt_Nome_Fatura.Visible = True
            lab_Nome_Fatura.Visible = True
        End If
    End Sub

    Private Sub txt_Nome_Fatura_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Fatura.GotFocus
        Call Procedures.ComFocus(Me, txt_Nome_Fatura, "Descrição para o Relatório.", 0)
    End Sub

    Private Sub txt_Nome_Fatura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome_Fatura.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Nome_Fatura_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Fatura.LostFocus
        Call Procedures.SemFocus(Me, txt_Nome_Fatura, 1)
    End Sub

    ''' <summary>
    ''' A blank name is replaced with the default "FATURA DE COBRANÇA" rather than flagged, so this
    ''' field never carries an ErrorProvider message.
    ''' </summary>
    Private Sub txt_Nome_Fatura_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nome_Fatura.Validating
        Try
            If txt_Nome_Fatura.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Nome_Fatura.Text) = "" Then txt_Nome_Fatura.Text = "FATURA DE COBRANÇA"
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_NFVendas_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_NFVendas.GotFocus
        Call Procedures.ComFocus(Me, txt_Nome_NFVendas, "Nome do Relatório de Notas de Vendas/Serviços.", 0)
    End Sub

    Private Sub txt_Nome_NFVendas_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_NFVendas.LostFocus
        Call Procedures.SemFocus(Me, txt_Nome_NFVendas, 1)
    End Sub

    ''' <summary>
    ''' The dialog starts in rpt\Personalizado under the application folder and lists only .lay
    ''' files. Cancelling leaves the field unchanged.
    ''' </summary>
    Private Sub btn_Nome_NFVendas_Click(sender As Object, e As EventArgs) Handles btn_Nome_NFVendas.Click
        Try
            Dim fd As OpenFileDialog = New OpenFileDialog()
            fd.Title = "Selecione o Documento"
            fd.InitialDirectory = My.Application.Info.DirectoryPath & "\rpt\Personalizado"
            fd.Filter = "Documento (*.lay) |*.lay"
            If fd.ShowDialog() = DialogResult.OK Then
                Dim Nome_Arquivo As String
                Nome_Arquivo = fd.FileName
                Dim Path As IO.FileInfo = New IO.FileInfo(Nome_Arquivo)
                ' Only the file name is kept. For example, choosing
                ' ...\rpt\Personalizado\Vendas.lay stores "Vendas.lay".
                txt_Nome_NFVendas.Text = Path.Name
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing NFS clears any message left on the DANFE series field. Every change of species then
    ''' updates the NFS-e and CT-e controls.
    ''' </summary>
    Private Sub cmb_Especie_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Especie.SelectedValueChanged
        Select Case cmb_Especie.Text
            Case "NFS"
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie_Danfe, "", ErrorIconAlignment.MiddleLeft)
        End Select

        Call Validar_Serie_NFSE()
    End Sub

    ''' <summary>
    ''' Chooses the enabled controls by species. NFE enables the NFS-e series controls and disables
    ''' the CT-e option, resetting it to index 0. CTE only enables the CT-e option and leaves the
    ''' NFS-e controls as they were. Any other species disables both groups and empties the NFS-e
    ''' series text and label.
    ''' </summary>
    Private Sub Validar_Serie_NFSE()
        Select Case cmb_Especie.Text
            Case "NFE"
                lab_Informacao_SerieNFSE.Enabled = True
                lab_SerieNFSE.Enabled = True
                txt_SerieNFSE.Enabled = True
                btn_SerieNFSE.Enabled = True
                cmbCteSimplificado.Enabled = False
                ' Setting SelectedIndex to 0 needs cmbCteSimplificado to hold at least one item;
                ' on an empty list the assignment throws.
                cmbCteSimplificado.SelectedIndex = 0
                Label17.Enabled = False
            Case "CTE"
                cmbCteSimplificado.Enabled = True
                Label17.Enabled = True
            Case Else
                lab_Informacao_SerieNFSE.Enabled = False
                lab_SerieNFSE.Enabled = False
                txt_SerieNFSE.Enabled = False
                btn_SerieNFSE.Enabled = False
                txt_SerieNFSE.Text = ""
                lbl_SerieNFSE.Text = ""
                cmbCteSimplificado.Enabled = False
                cmbCteSimplificado.SelectedIndex = 0
                Label17.Enabled = False
        End Select

        ' DoEvents lets the enable and disable changes repaint at once.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub txt_NrLote_NFSE_GotFocus(sender As Object, e As EventArgs) Handles txt_NrLote_NFSE.GotFocus
        Call Procedures.ComFocus(Me, txt_NrLote_NFSE, "Número da Última Nota Fiscal.", 0)
    End Sub

    Private Sub txt_NrLote_NFSE_LostFocus(sender As Object, e As EventArgs) Handles txt_NrLote_NFSE.LostFocus
        Call Procedures.SemFocus(Me, txt_NrLote_NFSE, 1)
    End Sub

    Private Sub txt_NrLote_NFSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrLote_NFSE.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty or non-numeric text is replaced with 0, which VB converts to the string "0". The field
    ''' therefore always leaves validation holding a number and is never flagged.
    ''' </summary>
    Private Sub txt_NrLote_NFSE_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrLote_NFSE.Validating
        If Not IsNumeric(txt_NrLote_NFSE.Text) Then txt_NrLote_NFSE.Text = 0
    End Sub

    ''' <summary>
    ''' Shows the hint for the NFS-e series code field when it gets focus.
    ''' </summary>
    Private Sub txt_SerieNFSE_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNFSE.GotFocus
        Call Procedures.ComFocus(Me, txt_SerieNFSE, "Código da Série da NF.", 1)
    End Sub

End Class
