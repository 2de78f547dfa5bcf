' Handles the lifecycle and keyboard events of a form for group branch access permissions. Shown
' fills the company and branch fields from Codigo_Empresa and Codigo_Filial and looks up each
' description with Busca_Campo_Tabela. It also copies frm_Nome into frm_Chamou when frm_Chamou is
' empty. FormClosed clears both names, so the next form to open starts without them. Every handler
' except Load passes any exception to Trata_Erros with its own method name.
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    Private Sub frm_Usuarios_Grupo_Acessos_Filiais_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Clearing this shared state means a later Shown finds frm_Chamou empty again.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_Filiais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift is Boolean, so comparing it with 0 holds only when Shift is not held, and
            ' Shift combinations fall through both branches.
            If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then

                e.Handled = False
                Informacao_Tabelas(Me, "TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS", "SEL_USUARIOS_PERMISSOES")

            ElseIf (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then

                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_Filiais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Asc yields the character code. Keys.Enter (13) and Keys.Escape (27) have the same
            ' values as the Enter and Escape characters, so they work as codes here.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter     ' ENTER
                    Enter_Tab(Me, e)
                Case Keys.Escape    ' ESC
                    Me.Close()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_Filiais_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lbl_CME.Text = ""
        Alinha_Header()

    End Sub

    Private Sub frm_Usuarios_Grupo_Acessos_Filiais_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Carrega_Imagens()
            Dicas_BarraMenu(Me, nav_Bar_Faturamento)
            Carrega_Configuracoes_Formulario(Me)

            ' When no caller was recorded, frm_Nome fills the caller slot.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            txt_Empresa_Permissao.Text = CStr(Codigo_Empresa)
            lbl_Empresa_Permissao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & CStr(Codigo_Empresa), "", "")

            txt_Filial_Permissao.Text = CStr(Codigo_Filial)
            ' Both codes form the filter, so company 1 and branch 2 give "CD_FILIAL = 2 AND
            ' CD_EMPRESA = 1".
            lbl_Filial_Permissao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CStr(Codigo_Filial) & " AND CD_EMPRESA = " & CStr(Codigo_Empresa), "", "")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
