' Handles the life cycle and keyboard behaviour of the user-group access form. Load prepares the
' permission grids and builds the warehouse search service from the Ninject kernel, and Shown then
' loads images, menu tips and saved form settings. Shown and FormClosed share the frm_Nome and
' frm_Chamou values: Shown sets frm_Chamou if it is empty, and FormClosed clears both. Every
' handler except Load catches its exceptions and passes the message and method name to
' Trata_Erros.
Imports dalroLor.frm_Principal
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado
Imports Ninject

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Centres the first column header of the access, company and branch grids, then turns off
    ''' automatic columns so that only designer-defined columns appear when data is bound. A grid
    ''' with no columns throws at Columns(0), which skips every later line, including all the
    ''' AutoGenerateColumns settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try


            dgv_Acessos_Faturamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Financeiro.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Estoque.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Compras.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Contabilidade.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Gerenciador.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_NFE.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Administracao.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Exportacao.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_CTE.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Empresas.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Filial.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Agricola.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Ajuda.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Acessos_Faturamento.AutoGenerateColumns = False
            dgv_Acessos_Financeiro.AutoGenerateColumns = False
            dgv_Acessos_Estoque.AutoGenerateColumns = False
            dgv_Acessos_Compras.AutoGenerateColumns = False
            dgv_Acessos_Contabilidade.AutoGenerateColumns = False
            dgv_Acessos_Gerenciador.AutoGenerateColumns = False
            dgv_Acessos_NFE.AutoGenerateColumns = False
            dgv_Acessos_Administracao.AutoGenerateColumns = False
            dgv_Acessos_Exportacao.AutoGenerateColumns = False
            dgv_Acessos_CTE.AutoGenerateColumns = False
            dgv_Empresas.AutoGenerateColumns = False
            dgv_Filial.AutoGenerateColumns = False
            dgv_Acessos_Agricola.AutoGenerateColumns = False
            ' The nature and account grids only get AutoGenerateColumns turned off; their headers
            ' are not realigned above.
            dgv_Natureza_Estoque.AutoGenerateColumns = False
            dgv_Conta_Corrente.AutoGenerateColumns = False
            dgv_Acessos_Ajuda.AutoGenerateColumns = False
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both names here means the next form's Shown handler starts with an empty caller.
    ''' </summary>
    Private Sub frm_Usuarios_Grupo_Acessos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift = 0 is true only when Shift is not held, so Shift with the same key does
            ' nothing here. Handled stays False so the key still reaches other handlers.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                ' Opens table information for the group permissions table and its selection
                ' routine.
                Informacao_Tabelas(Me, "TBL_USUARIOS_GRUPO_PERMISSOES", "SEL_USUARIOS_PERMISSOES")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Asc turns the typed character into its code, which matches the Keys values: Enter is
            ' 13 and Escape is 27.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter

                    ' Enter moves focus to the next control, as Tab would.
                    Enter_Tab(Me, e)
                Case Keys.Escape

                    Me.Close()
            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Load has no Try, so a failure such as an unresolved BancoContexto is not sent to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub frm_Usuarios_Grupo_Acessos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl_CME.Text = ""

        Alinha_Header()

        txt_DescCampo = ""

        ' The service is built here, before Shown runs, so it already exists once the form is
        ' visible.
        _buscaAlmoxarifadoServico = New BuscaAlmoxarifadoServico(IoC.Kernel.Get(Of BancoContexto)())
    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Carrega_Imagens()

            Dicas_BarraMenu(Me, nav_Bar_Faturamento)

            Carrega_Configuracoes_Formulario(Me)

            ' When no caller was recorded, the form counts as its own caller. For example, with
            ' frm_Chamou empty and frm_Nome holding a form name, frm_Chamou takes that name.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub

End Class
