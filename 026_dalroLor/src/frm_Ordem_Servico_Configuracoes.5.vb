' Handles the events of a form that keeps one order-of-service configuration per company and
' branch. It opens the existing configuration or prefills the key fields, checks each code field
' against the database, and turns toolbar clicks into keystrokes. Each code field follows one
' pattern: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes every character
' through Numeros, the key in Cd_Campo_Pesq opens a search form, and Validating runs a query on
' CnBanco through an ADO recordset and passes the result or an error to Provider_Erro. Every
' search button here writes the shared frm_Nome just before it calls Centra_Pesquisa.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Botões de Comando"
    ''' <summary>
    ''' Every command button has this shape. Busca_Descricao_Tecla turns the key constant into a key
    ''' name, and SendKeys reads a word in braces as a named key, so the click acts like pressing
    ''' that key in the focused window. Any failure, including a key name that SendKeys rejects,
    ''' goes to Trata_Erros with the method name appended after "Natureza do Evento:".
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Novo)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Editar)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Excluir)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the search button writes frm_Chamou, and it does so before the keystroke is
            ' sent, so whatever handles the key can already read this form's name.
            frm_Chamou = Me.Name
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Pesquisar)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Imprimir)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Salvar)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Cancelar)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Ajuda)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_InfoTab)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Dim tecla As String = Busca_Descricao_Tecla(Cd_Sair)

            SendKeys.Send("{" & tecla & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Entrada dos Campos"
    ''' <summary>
    ''' Runs once, when the form is first displayed. It either loads an existing configuration or
    ''' starts a blank one for the session's Codigo_Empresa and Codigo_Filial.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Configuracoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' With frm_Nome equal to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, the
            ' chosen code is loaded through Localizar and the session lookup below is skipped. A
            ' zero or negative code falls through to that lookup.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Me.Localizar()
                        Exit Sub
                    End If
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
            ' DoEvents lets the status bar repaint the waiting message before the synchronous
            ' database calls block the UI thread.
            Application.DoEvents()

            ' With Codigo_Empresa 1 and Codigo_Filial 3 the filter reads "CD_EMPRESA = 1 AND
            ' CD_FILIAL = 3". If the count is above zero, CD_CONFIGURACAO is read with the same
            ' filter, converted by CLng and stored in Codigo_Pesquisado, and only then is
            ' Localizar called, the same pair of steps used by the branch above.
            If Busca_Count("TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                Codigo_Pesquisado = CLng(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""))

                Me.Localizar()
            Else
                ' No configuration exists yet, so the key fields are prefilled with the session
                ' company and branch and their labels are filled from the master tables.
                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                If IsNumeric(txt_Empresa.Text) = True Then
                    ' IsNumeric guards each lookup because the session values are copied into the
                    ' boxes as text and then concatenated into the filter.
                    lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")
                End If

                If IsNumeric(txt_Filial.Text) = True Then
                    ' This lookup filters on CD_FILIAL alone, while txt_Filial_Validating also
                    ' adds CD_EMPRESA to its query.
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")
                End If
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cód da Empresa"
    ''' <summary>
    ''' Every code field in this file pairs ComFocus, which gets a hint text and the argument 1,
    ''' with SemFocus and the same argument when focus leaves.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The code of the typed character goes through Numeros, and the returned code replaces
        ' e.KeyChar, so the character that reaches the text box is whatever Numeros gives back.
        ' The filtering rule lives entirely in Numeros, and every code field here shares it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Cd_Campo_Pesq holds a key code that is cast to Keys. Pressing that key runs the same
            ' search as the button, passing the text box and the KeyEventArgs as sender and e, and
            ' the click handler reads neither.
            If e.KeyCode = CType(Cd_Campo_Pesq, System.Windows.Forms.Keys) Then
                btn_Empresa_Click(sender, e)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' When the text equals txt_DescCampo, validation stops here and the label and any
            ' error indicator keep their current state.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' Any non-numeric text, including an empty box, goes to the Else branch. That branch
            ' shows the required message but does not set e.Cancel, so focus can still leave.
            If IsNumeric(txt_Empresa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                ' A new Recordset is built for each validation on the shared connection CnBanco
                ' and is closed before the With block ends.
                Dim RD As New Recordset
                Dim Tabela As String

                With RD
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, which gives
                    ' RecordCount a real count instead of -1, so the zero test below is
                    ' meaningful.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated straight into the SQL text after the IsNumeric
                    ' check. For example, "5" yields "... WHERE CD_EMPRESA = 5".
                    Tabela = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RD, Tabela)

                    Tabela = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Setting e.Cancel keeps focus in the text box, so the user cannot move on
                        ' while an unknown company code is typed.
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released in both branches. An exception raised
                    ' earlier skips both steps and goes straight to Trata_Erros.
                    .Close()
                End With

                RD = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Cód da Filial"
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = CType(Cd_Campo_Pesq, System.Windows.Forms.Keys) Then
                btn_Filial_Click(sender, e)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Unlike the company field, an empty branch is caught before the txt_DescCampo test.
            ' The label is cleared and the required message is shown, but the event is not
            ' cancelled.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim RD As New Recordset
                Dim Tabela As String

                With RD
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch is looked up under the company typed in txt_Empresa, or the
                    ' session company, Codigo_Empresa, when none is typed.
                    Tabela = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RD, Tabela)

                    Tabela = String.Empty

                    ' No rows means no branch with this code under the chosen company. For
                    ' example, branch 3 typed with company 2 passes only if a row exists for
                    ' company 2 and branch 3.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                RD = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Histórico de Alterações"
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Acts only when lbl_Cod holds a number, so a form with no loaded code opens nothing. This
        ' handler has no Try block, so errors from Centra_Pesquisa are not routed to Trata_Erros.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Status"
    Private Sub txt_Status_Situacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.GotFocus
        ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.LostFocus
        SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            If e.KeyCode = CType(Cd_Campo_Pesq, System.Windows.Forms.Keys) Then
                btn_Status_Situacao_Click(sender, e)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Situacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            ' An empty situation code is reported as required and its label is cleared, without
            ' cancelling, before any database work is done.
            If txt_Status_Situacao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status_Situacao.Text = ""
                Exit Sub
            End If

            If txt_Status_Situacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status_Situacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim RD As New Recordset
                Dim Tabela As String

                With RD
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Situation codes are checked against TBL_STATUS_ORDEM_SERVICO. The default
                    ' status below is checked against TBL_STATUS instead.
                    Tabela = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RD, Tabela)

                    Tabela = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                RD = Nothing
            Else
                lbl_Status_Situacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Situacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' Both status search buttons open the same frm_PesqPadrao. They differ only in the
            ' suffix added to frm_Nome and in the second argument to Centra_Pesquisa.
            frm_Nome = Me.Name & "_Status_Situacao_OS"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Padrao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Padrao.GotFocus
        ComFocus(Me, txt_Status_Padrao, "Código do Status Padrão.", 1)
    End Sub

    Private Sub txt_Status_Padrao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Padrao.LostFocus
        SemFocus(Me, txt_Status_Padrao, 1)
    End Sub

    Private Sub txt_Status_Padrao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Padrao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Padrao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Padrao.KeyDown
        Try
            If e.KeyCode = CType(Cd_Campo_Pesq, System.Windows.Forms.Keys) Then
                btn_Status_Padrao_Click(sender, e)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Padrao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Padrao.Validating
        Try
            ' This field has no empty check first. Empty or non-numeric text goes to the Else
            ' branch, which clears the label and passes an empty message, so the field can be left
            ' blank without an error.
            If txt_Status_Padrao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status_Padrao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status Padrão."
                Application.DoEvents()

                Dim RD As New Recordset
                Dim Tabela As String

                With RD
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only rows with CD_STATUS other than 2 and 4 and with X_AGRUPAMENTO equal to
                    ' 0 qualify. Typing 2 or 4 therefore fails with "Nenhum Registro com este
                    ' Código." even when that status exists in TBL_STATUS.
                    Tabela = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE (CD_STATUS <> 2 AND CD_STATUS <> 4) AND (X_AGRUPAMENTO = 0) AND CD_STATUS = " & txt_Status_Padrao.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RD, Tabela)

                    Tabela = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status_Padrao.Text = .Fields("DS_STATUS").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                RD = Nothing
            Else
                lbl_Status_Padrao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Padrao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status_Padrao.Click
        Try
            frm_Nome = Me.Name & "_Status"

            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Série Padrão NF"
    ''' <summary>
    ''' Unlike the fields above, the series field gets only the focus hints and the Numeros key
    ''' filter. These handlers never look its text up in any table.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie_Padrao_NF.GotFocus
        ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie_Padrao_NF.LostFocus
        SemFocus(Me, txt_Serie_Padrao_NF, 1)
    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
