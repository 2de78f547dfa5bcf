' Handles the group filter on the collective boleto printing form and copies the new/reprint
' checkbox choices into ImprimirBoletos. Keystrokes in txt_Grupo pass through Letras, and a search
' key or btn_Grupo opens the shared lookup form. When focus leaves txt_Grupo, a numeric code is
' looked up in TBL_ENTIDADES_GRUPO to fill lbl_Grupo, or an error icon is shown and focus is kept
' in the field. Each handler sends exceptions to Trata_Erros along with its own method name.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports dalroLor.Boletos.Modelo
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    Private Sub X_Novo_Click(sender As Object, e As EventArgs) Handles X_Novo.Click
        ' Both checkbox states are copied on every click of X_Novo, so the reprint flag is also
        ' refreshed from here.
        ImprimirBoletos.Novo = X_Novo.Checked
        ImprimirBoletos.ReImpressao = X_ReImpressao.Checked

    End Sub

#Region "Validações e Objetivos dos Componentes"

    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and error
            ' icon as they were.
            If txt_Grupo.Text = txt_DescCampo Then Exit Try
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset : Dim SQL As String
                With rst
                    .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, SQL) : SQL = ""
                    Try
                    ' No matching group shows an error, and e.Cancel = True keeps focus in
                    ' txt_Grupo until the code is corrected.
                    If .RecordCount = 0 Then
                        lbl_Grupo.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = !DS_GRUPO
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        ' Runs even if reading the row throws, so the recordset is always closed.
                        Fechar_Recordset(rst)
                    End Try
                End With
                rst = Nothing
            Else
                ' Non-numeric text, including an empty box, clears the label and the error without
                ' cancelling, so leaving the field is allowed.
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same lookup as clicking
            ' btn_Grupo.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Grupo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome is set to this form's name plus "_Grupos" before Centra_Pesquisa opens
            ' frm_PesqPadrao.
            frm_Nome = Me.Name & "_Grupos" : Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Boletos_Impressao_Coletiva", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
