' Handles the user-access form's keyboard, load and shown events through shared helpers and the
' global Variaveis state. KeyDown reacts to two keys configured in Variaveis, KeyPress handles
' Enter and Escape, Load prepares the label and the warehouse lookup service, and Shown applies
' images, menu hints and saved form settings. Each handler catches its exceptions and reports them
' to Trata_Erros with the handler's name appended.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ListView
Imports Ninject
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    Private Sub frm_Usuarios_Acessos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Permitir grid acessar o KeyDown
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the permissions table and query names to Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_USUARIOS_PERMISSOES", "SEL_USUARIOS_PERMISSOES")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Acessos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Comparing the character code to Keys works because Keys.Enter (13) and Keys.Escape
            ' (27) equal those characters' ASCII codes.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    Enter_Tab(Me, e)

                Case Keys.Escape
                    Me.Close()
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Acessos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            lbl_CME.Text = ""
            Alinha_Header()
            Variaveis.txt_DescCampo = ""
            ' The BancoContexto is resolved from the Ninject kernel each time the form loads.
            _buscaAlmoxarifadoServico = New BuscaAlmoxarifadoServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Acessos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, nav_Bar_Faturamento)
            Carrega_Configuracoes_Formulario(Me)
            ' frm_Chamou is set from frm_Nome only when empty, so a value already set elsewhere is
            ' kept.
            If Variaveis.frm_Chamou = "" Then
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
