' Resolves typed numeric codes on this report form into the names of their records as the user
' leaves each code field. Each Validating handler reads its text box, looks the code up through
' _faturamentoRepositorio and shows the name in the paired label. The handlers use frm_Principal's
' status bar and ErrorProvider to flag codes that match no record. Neither handler sets e.Cancel,
' so focus always moves on, even when the code is invalid.
Imports System.ComponentModel

Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Cadastros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.ComTypes
Imports Mivorio.Bibliotecas.Cores
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

#Region "Implements"

    Private Sub txt_Tipo_Acesso_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Acesso.Validating
        Try
            ' An empty box clears the label and returns before the lookup and before any
            ' ErrorProvider call.
            If String.IsNullOrEmpty(txt_Tipo_Acesso.Text) Then
                lbl_Tipo_Acesso.Text = ""
                Exit Sub
            End If

            ' Text that is not numeric clears both the label and the error icon instead of
            ' reporting an error.
            If IsNumeric(txt_Tipo_Acesso.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                ' Lets the status bar repaint before the repository call, which can block the UI
                ' thread.
                Application.DoEvents()

                ' CInt rounds decimal text that passes IsNumeric. It throws on values beyond the
                ' Integer range, and the Catch block below handles that.
                Dim acesso As TipoAcesso = _faturamentoRepositorio.ObterEntidade(Of TipoAcesso)(CInt(txt_Tipo_Acesso.Text))

                If acesso IsNot Nothing Then
                    lbl_Tipo_Acesso.Text = acesso.Nome
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Acesso, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Tipo_Acesso.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Acesso, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Tipo_Acesso.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Acesso, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Failures are reported with the handler's name rather than rethrown, so validation
            ' always finishes.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the access-type handler, but reads FinalidadeSaida records and
    ''' writes to the finalidade text box and label.
    ''' </summary>
    Private Sub txt_Finalidade_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Finalidade_Saida.Validating
        Try
            If String.IsNullOrEmpty(txt_Finalidade_Saida.Text) Then
                lbl_Finalidade_Saida.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Finalidade_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                Application.DoEvents()

                Dim finalidade As FinalidadeSaida = _faturamentoRepositorio.ObterEntidade(Of FinalidadeSaida)(CInt(txt_Finalidade_Saida.Text))

                If finalidade IsNot Nothing Then
                    lbl_Finalidade_Saida.Text = finalidade.Nome
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Finalidade_Saida.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_Saida, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Finalidade_Saida.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
