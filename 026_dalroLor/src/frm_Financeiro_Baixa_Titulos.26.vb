' Checks the wallet code typed into txtCarteiraParcela when the box loses focus. An integer code
' is looked up through the shared ConexaoBd.CnBanco connection. A matching row puts its
' DS_CARTEIRA before the label's note. No row shows an error icon and keeps focus in the box. Any
' exception goes to Trata_Erros.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Negocios.Fachadas
Imports System
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial.CamadaRepositorio

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Private Sub txtCarteiraParcela_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteiraParcela.Validating
        Try
            ' Resetting the label first keeps a previously found description from lingering.
            lblCarteiraParcela.Text = "[ Campo exclusivo para Contas a Receber ] "
            If txtCarteiraParcela.Text = Variaveis.txt_DescCampo Then Exit Sub
            If Integer.TryParse(txtCarteiraParcela.Text, Nothing) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the blocking query.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount give the real row count that the
                    ' check below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim query As String

                ' With the flag set, the query text comes from ValidarFiliaisCarteira; otherwise
                ' only active wallets match. Both paths read DS_CARTEIRA.
                If validarFiliaisCarteiraPagamento = True Then
                    query = ValidarFiliaisCarteira(CInt(txtCarteiraParcela.Text), False, False)
                Else
                    query = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txtCarteiraParcela.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, query)
                query = String.Empty

                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraParcela, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling holds focus in the box until a known code is entered.
                    e.Cancel = True
                Else
                    lblCarteiraParcela.Text = rs.Fields("DS_CARTEIRA").Value & " [ Campo exclusivo para Contas a Receber ] "
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraParcela, "", ErrorIconAlignment.MiddleLeft)
                End If
                rs.Close()
                rs = Nothing
            Else
                ' Text that is not a whole number (a list, a decimal comma) clears the label and the
                ' error without querying, so validation passes.
                lblCarteiraParcela.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraParcela, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The exception path never sets e.Cancel, so focus still moves on.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
