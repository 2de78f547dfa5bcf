''' <summary>
''' The user's registration screen (TBL_USUARIOS): it finds a user by code or through the search,
''' shows and saves login and name, and opens the user's own registrations (accesses, branches,
''' departments, e-mail accounts, shortcut keys...), which read the user shown here from lbl_Cod.
''' </summary>
Public Class frm_Usuarios

    ''' <summary>
    ''' The screen opens blank, so saving and the registration menu stay disabled until a user is
    ''' loaded.
    ''' </summary>
    Private Sub frm_Usuarios_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Limpar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' lbl_Cod is cleared too, so Gravar and Abrir_Cadastro, which both need a numeric lbl_Cod, do
    ''' nothing until Localizar loads a user again.
    ''' </summary>
    Private Sub Limpar()
        lbl_Cod.Text = ""
        txt_Codigo.Text = ""
        txt_Login.Text = ""
        txt_Usuario.Text = ""
        txt_Configuracao_Email.Text = ""
        lbl_Configuracao_Email.Text = ""
        btn_Salvar.Enabled = False
        btn_Cadastros.Enabled = False
    End Sub

    ''' <summary>Loads the user whose code is in Codigo_Pesquisado; zero loads nothing.</summary>
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado is shared state, set by txt_Codigo_Validating or left by the
            ' search. A non-numeric value or 0 leaves the screen as it is.
            If Not IsNumeric(Codigo_Pesquisado) OrElse CLng(Codigo_Pesquisado) = 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Tb_Usuario = Executar_Consulta("SELECT CD_CODUSUARIO, DS_LOGIN, DS_USUARIO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = ?", CLng(Codigo_Pesquisado))
            With Tb_Usuario
                ' The code is reset once it has been queried, so a later call without a fresh pick
                ' loads nothing.
                Codigo_Pesquisado = 0

                ' When no row comes back, the screen is cleared and the code box gets the error
                ' icon; a found row clears that icon.
                If .EOF Then
                    Limpar()
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    ' lbl_Cod keeps the loaded code that saving and the opened registrations rely
                    ' on. txt_Codigo is set to the same text, so its Validating handler sees no
                    ' change.
                    lbl_Cod.Text = .Fields("CD_CODUSUARIO").Value
                    txt_Codigo.Text = lbl_Cod.Text
                    ' NULL columns are shown as empty text.
                    txt_Login.Text = If(IsDBNull(.Fields("DS_LOGIN").Value), "", .Fields("DS_LOGIN").Value)
                    txt_Usuario.Text = If(IsDBNull(.Fields("DS_USUARIO").Value), "", .Fields("DS_USUARIO").Value)
                    btn_Salvar.Enabled = True
                    btn_Cadastros.Enabled = True
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed only on this path; an exception skips the Close.
                .Close()
            End With

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar()
        Try
            ' Only login and name are written, keyed by lbl_Cod (the loaded user) and not by the
            ' editable txt_Codigo.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' A blank or whitespace-only login stops the save and marks the field; both values are
            ' trimmed before the UPDATE.
            If Trim(txt_Login.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Login, "Login é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Executar_Consulta("UPDATE DBO.TBL_USUARIOS SET DS_LOGIN = ?, DS_USUARIO = ? WHERE CD_CODUSUARIO = ?", Trim(txt_Login.Text), Trim(txt_Usuario.Text), CLng(lbl_Cod.Text))

            ' This clears a login error left by an earlier failed attempt.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Login, "", ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name before the search opens. Localizar then loads
            ' whatever Codigo_Pesquisado holds; 0 or a non-number loads nothing.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios", False, False)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        ' For example, with lbl_Cod "12", leaving the box with "12" does nothing, "15" loads user
        ' 15, a blank box clears the screen, and text such as "abc" is left as typed.
        If txt_Codigo.Text = lbl_Cod.Text Then Exit Sub
        If IsNumeric(txt_Codigo.Text) Then
            Codigo_Pesquisado = CLng(txt_Codigo.Text)
            Localizar()
        ElseIf Trim(txt_Codigo.Text) = "" Then
            Limpar()
        End If
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Gravar()
    End Sub

    ''' <summary>The e-mail account is picked in the three-column search, which writes it back here.</summary>
    Private Sub btn_Configuracao_Email_Click(sender As Object, e As EventArgs) Handles btn_Configuracao_Email.Click
        Try
            ' frm_Nome gets a suffix, so it differs from the name the user search gets. Unlike
            ' btn_Pesquisar, no Localizar follows, so the user shown is not reloaded.
            frm_Nome = Me.Name & "_Email_Configuracao"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Email_Configuracao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Opens one of the user's registrations; each reads the user from lbl_Cod.</summary>
    Private Sub Abrir_Cadastro(ByVal Formulario As Form)
        Try
            ' Without a loaded user, no registration opens.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Call Centra_Detalhamento(Formulario, 5)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each menu item only names its form; the user check and the opening happen in Abrir_Cadastro.
    ''' </summary>
    Private Sub mnu_Acessos_Click(sender As Object, e As EventArgs) Handles mnu_Acessos.Click
        Abrir_Cadastro(frm_Usuarios_Acessos)
    End Sub

    Private Sub mnu_Acessos_Filiais_Click(sender As Object, e As EventArgs) Handles mnu_Acessos_Filiais.Click
        Abrir_Cadastro(frm_Usuarios_Acessos_Filiais)
    End Sub

    Private Sub mnu_Departamentos_Click(sender As Object, e As EventArgs) Handles mnu_Departamentos.Click
        Abrir_Cadastro(frm_Usuarios_Departamentos_Permitidos)
    End Sub

    Private Sub mnu_Fluxograma_Click(sender As Object, e As EventArgs) Handles mnu_Fluxograma.Click
        Abrir_Cadastro(frm_Usuarios_Fluxograma_Faturamento)
    End Sub

    Private Sub mnu_Teclas_Click(sender As Object, e As EventArgs) Handles mnu_Teclas.Click
        Abrir_Cadastro(frm_Usuarios_Teclas)
    End Sub

    Private Sub mnu_Emails_Click(sender As Object, e As EventArgs) Handles mnu_Emails.Click
        Abrir_Cadastro(frm_Usuario_Email)
    End Sub

    Private Sub mnu_Situacoes_Click(sender As Object, e As EventArgs) Handles mnu_Situacoes.Click
        Abrir_Cadastro(frm_Usuarios_Situacoes)
    End Sub

    Private Sub mnu_Status_Situacoes_Click(sender As Object, e As EventArgs) Handles mnu_Status_Situacoes.Click
        Abrir_Cadastro(frm_Usuarios_Status_Situacoes)
    End Sub

    Private Sub mnu_Tipo_Eventos_Click(sender As Object, e As EventArgs) Handles mnu_Tipo_Eventos.Click
        Abrir_Cadastro(frm_Usuarios_Tipo_Eventos)
    End Sub

    Private Sub mnu_Permissoes_Compras_Click(sender As Object, e As EventArgs) Handles mnu_Permissoes_Compras.Click
        Abrir_Cadastro(frm_Usuarios_Permissoes_Compras)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
