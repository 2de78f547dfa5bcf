' Prepares and runs a form for per-branch access settings. Load clears a label and configures the
' grids. Shown then loads images, menu tips and saved form settings, records which form called it,
' and fills the company and branch fields from the current codes. Key handlers either show table
' information or close the form. FormClosed clears the shared form-name variables that Shown
' reads.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Centers the header of the first column in the listed grids. It also turns off column
    ''' generation on all of them, including two grids whose headers are not aligned here. Item(0)
    ''' throws if a grid has no columns. Any exception skips the remaining statements and goes to
    ''' the error handler.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Acessos_Faturamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Financeiro.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Estoque.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Compras.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Contabilidade.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Gerenciador.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_NFE.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Administracao.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Exportacao.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_CTE.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Empresas.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Filial.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Agricola.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Ajuda.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


            ' With AutoGenerateColumns off, setting a DataSource later shows only the columns
            ' already defined on each grid and adds none for the other source fields.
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
            dgv_Natureza_Estoque.AutoGenerateColumns = False
            dgv_Conta_Corrente.AutoGenerateColumns = False
            dgv_Acessos_Ajuda.AutoGenerateColumns = False

        Catch ex As Exception

            ' Each handler in this form reports errors the same way: the exception message, a line
            ' naming the running method, and the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Usuarios_Acessos_Filiais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' These shared values are what Shown uses to decide frm_Chamou, so they are reset when
            ' this form goes away.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Usuarios_Acessos_Filiais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift is Boolean, so comparing it with 0 means the key counts only without Shift.
            ' With And, both tests always run.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_USUARIOS_PERMISSOES_FILIAIS", "SEL_USUARIOS_PERMISSOES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)


        End Try

    End Sub

    Private Sub frm_Usuarios_Acessos_Filiais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Asc gives the character code. 13 is Enter, which Enter_Tab handles as a move through
            ' the form. 27 is Escape, which closes the form. Other keys pass through untouched.
            Select Case Asc(e.KeyChar)

                Case 13

                    Call Enter_Tab(Me, e)

                Case 27

                    Me.Close()

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Usuarios_Acessos_Filiais_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Cleared at load so the label starts empty.
            lbl_CME.Text = ""

            Alinha_Header()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Usuarios_Acessos_Filiais_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' Shown fires after Load, so the grids are already configured when these helpers and
            ' the saved settings are applied.
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, nav_Bar_Faturamento)
            Call Carrega_Configuracoes_Formulario(Me)


            ' An existing caller name is kept. Only when it is empty does it take the current
            ' frm_Nome value.
            If Variaveis.frm_Chamou = "" Then

                Variaveis.frm_Chamou = Variaveis.frm_Nome

            End If

            txt_Empresa_Permissao.Text = Codigo_Empresa
            ' The filter is built by concatenation, so with Codigo_Empresa = 5 the lookup reads
            ' DS_EMPRESA where "CD_EMPRESA = 5".
            lbl_Empresa_Permissao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")

            txt_Filial_Permissao.Text = Codigo_Filial
            ' The branch lookup matches both codes. For example, branch 2 of company 5 gives
            ' "CD_FILIAL = 2 AND CD_EMPRESA = 5".
            lbl_Filial_Permissao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
