' Asks the logged-in user to type their password again and reports the result through
' SenhaConfirmada, which the caller reads once the form closes. The master login is checked
' against the master password in memory. Any other user's stored DS_SENHA is compared with the
' ciphered typed text. Errors are passed to Procedures.Trata_Erros instead of being thrown.
Imports ADODB

Public Class frm_ConfirmarSenhaUsuario

    ''' <summary>
    ''' Set to True only on the two success paths. Cancelling or closing the window any other way
    ''' leaves it False.
    ''' </summary>
    Public Property SenhaConfirmada As Boolean = False

    Private Sub frm_ConfirmarSenhaUsuario_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' A master session shows the master name without a query. Any error from the lookup
            ' goes to the catch below.
            lbl_Login.Text = If(Variaveis.DescricaoLoginConectar = Variaveis.Ds_Usuario_Master, Variaveis.Ds_Usuario_Master, ObterLoginUsuarioLogado())
            txt_Senha.Focus()

        Catch Exc As Exception
            Procedures.Trata_Erros($"{Exc.Message}{vbCrLf}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        ValidarSenha()
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        SenhaConfirmada = False
        Me.Close()
    End Sub

    Private Sub ValidarSenha()
        Try
            If String.IsNullOrEmpty(txt_Senha.Text) Then
                MsgBox("Informe a senha.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_Senha.Focus()
                Exit Sub
            End If

            ' The master account skips the database entirely and compares the plain text.
            If Variaveis.DescricaoLoginConectar = Variaveis.Ds_Usuario_Master AndAlso txt_Senha.Text = Variaveis.Ds_Senha_Master Then
                SenhaConfirmada = True
                Me.Close()
                Exit Sub
            End If

            Dim Rst As New Recordset
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client-side cursor is what lets RecordCount give the real row count checked
                ' below.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The X_ATIVO = 1 filter means an inactive user ends in the "not found" branch, not
            ' "invalid password".
            Dim codSQLs As String = $"SELECT DS_SENHA FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario} AND X_ATIVO = 1"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, codSQLs)

            If Rst.RecordCount = 0 Then
                MsgBox("Usuário logado não encontrado ou inativo.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Rst.Close()
                Exit Sub
            End If

            Dim criptografia As New Mivorio.Empresarial.Bibliotecas.Criptografias.CriptografiaServico
            ' The comparison is between ciphered strings, so the typed text is never compared to
            ' the column directly.
            Dim senhaDigitada As String = criptografia.Cifra(txt_Senha.Text)

            ' Convert.ToString turns a null DS_SENHA into an empty string rather than failing.
            If Convert.ToString(Rst.Fields("DS_SENHA").Value) <> senhaDigitada Then
                MsgBox("Senha inválida.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Rst.Close()
                ' Selecting the text lets the next attempt overwrite the wrong password.
                txt_Senha.SelectAll()
                txt_Senha.Focus()
                Exit Sub
            End If

            Rst.Close()
            SenhaConfirmada = True
            Me.Close()

        Catch Exc As Exception
            Procedures.Trata_Erros($"{Exc.Message}{vbCrLf}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Function ObterLoginUsuarioLogado() As String
        Dim Rst As New Recordset
        With Rst
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        Dim codSQLs As String = $"SELECT DS_LOGIN FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario}"
        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, codSQLs)

        ' Shows "-" when no row matches. There is no X_ATIVO filter here, so inactive users still
        ' show their login.
        Dim login As String = "-"
        If Rst.RecordCount > 0 Then
            login = Convert.ToString(Rst.Fields("DS_LOGIN").Value)
        End If

        Rst.Close()
        Return login
    End Function

End Class
