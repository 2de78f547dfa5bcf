' Lifecycle and keyboard handling for a form with receivable and payable tabs. Load builds the
' data services and enables the monthly interest and fine fields according to the connected user.
' Key presses dispatch by the selected tab or to the delete and close actions. On shutdown,
' FormClosing saves the grid column layout first, then FormClosed releases TbPermissoes and the
' form.
Imports Ninject
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Usuarios

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Private Sub frm_Financeiro_Baixa_Titulos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Close is called only when State is 1, then the field is cleared so later code sees
            ' no object.
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            ' The reflected method name is appended so the error report shows which event handler
            ' failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' FormClosing fires before FormClosed, so the column layout is saved while the grids still
        ' exist.
        SalvarConfiguracaoColunasGrids()
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' In VB, False equals 0, so e.Shift = 0 means Shift is not held.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' The branch is chosen by the tab's caption text, so a tab with any other caption
                ' does nothing.
                Select Case tab_Titulos.SelectedTab.Text
                    Case "Contas a Receber"
                        ' The date label is set before loading so its caption matches the list
                        ' being shown.
                        lab_DtColetiva.Text = "Data Recebimento"
                        Call Contas_AReceber()

                    Case "Contas a Pagar"
                        lab_DtColetiva.Text = "Data Pagamento"
                        Call Contas_APagar()
                End Select

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call btn_Excluir_Click(Me, e)
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnConfigurarColunasGrid.Visible = X_Permitir_Configurar_Colunas

        _contextoIoC = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
        _adequacaoRamoAtividadeServico = New AdequacaoRamoAtividadeServico(CType(_contextoIoC, Mivorio.Empresarial.BD.BancoContextoBase), CInt(Codigo_Empresa))

        _entidadeRepositorio = New EntidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
        _usuarioRepositorio = New UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

        ' verifica se o usuário conectado possui permissão para alterar juros e multa
        Dim usuarioConectado As Usuario = _usuarioRepositorio.ObterUsuario(CInt(Codigo_Usuario))
        ' When no user is found for Codigo_Usuario, the fallback is True, which leaves both fields
        ' enabled.
        Dim permiteAlterarJurosMulta As Boolean = If(usuarioConectado IsNot Nothing, usuarioConectado.PermiteAlterarJurosMulta, True)

        txt_PrJuros_Mensal.Enabled = permiteAlterarJurosMulta
        txt_PrMulta_Mensal.Enabled = permiteAlterarJurosMulta

        Call Alinha_Header()
    End Sub
End Class
