' Handles the entity search form's lifecycle and keys: closing saves the grid column layout under
' the form's name, the closed event clears shared caller fields, a configured key starts a search,
' and load applies the column-configuration permission. Handlers with a Try block send exceptions
' to Trata_Erros with the handler's name appended.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Facade
Imports dalroLor.Biblioteca_Funcoes_Publicas.F_BoasVindas
Imports System.Data.OleDb        'Trabalho com Access
Imports System.Data.Common       'Trabalho com SQLServer
Imports dalroLor.Biblioteca_Funcoes_Publicas.F_Globais
Imports System.Reflection
Imports System.Data.SqlClient

Partial Public Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    Private Sub frm_PesqEntidades_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' FormClosing runs before FormClosed clears the shared variables, so the grid layout is
        ' saved while the form is still open.
        Procedures.SalvarConfiguracaoColunasGrid(Me.Name, dgv_Pesquisa, True)
    End Sub

    Private Sub frm_PesqEntidades_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clearing these leaves no stale record of this form in the shared Variaveis.
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty
            Me.X_Pesquisa_Nome_Digitado = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqEntidades_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' With Shift held, the same key does not start a search.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqEntidades_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case (Asc(e.KeyChar))
                ' Enter (13) is marked handled so it goes no further, and Esc (27) closes the
                ' form, which runs the closing handlers above.
                Case 13
                    e.Handled = True
                    Exit Sub
                Case 27
                    Close()
                    Exit Sub
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqEntidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Visibility follows the global flag only at load time.
        btnConfigurarColunasGrid.Visible = Variaveis.X_Permitir_Configurar_Colunas

        'FUNÇÃO PARA ALINHAR HEADERS DO GRID
        Alinha_Header()

    End Sub

End Class
