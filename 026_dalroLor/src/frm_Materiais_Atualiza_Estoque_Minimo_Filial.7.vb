' Checks a document-type code typed into txt_TipoDoc against the company's active document types
' and shows its description in lbl_TipoDoc, or flags the field and keeps focus there when no match
' exists. The search button opens frm_PesqTipo_Documentos after storing this form's name in the
' shared Variaveis.frm_Nome. Exceptions in both handlers are passed to Trata_Erros with the
' handler's name.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits System.Windows.Forms.Form

    Private Sub txt_TipoDoc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left alone: no lookup, and the label and
            ' error marker keep their current state.
            If txt_TipoDoc.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TipoDoc.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                ' Lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_TipoDoc As New ADODB.Recordset
                Dim Comando As String
                With Rst_TipoDoc
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives RecordCount the real row count, which the zero
                    ' check below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Invariant formatting writes any fractional part with a dot whatever the
                    ' regional settings, so input such as "5" is sent as 5 in the SQL.
                    Comando = "SELECT CD_TIPODOCUMENTO, X_ZERAR_FRETE_DOCUMENTO_ORIGEM, " & _
                                     " DS_TIPODOCUMENTO, X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE, X_BUSCAR_CARTEIRA_ENTIDADE, CD_SERIE_NF, DS_SERIE_NF, " & _
                                     "CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_CARTEIRA, DS_FORMA_PAGAMENTO, CD_OPERACAO, X_CONTRA_NOTA_PRODUTOR, " & _
                                     "X_CUPOM_REFERENCIADO, X_NOTA_EXPORTACAO, X_NOTA_IMPORTACAO, X_ESTOQUE_FUTURO, X_CREDITO_IPI, X_VALOR_UNITARIO_RATEIO " & _
                                     "FROM DBO.SEL_TIPO_DOCUMENTOS " & _
                                     "WHERE CD_TIPODOCUMENTO = " & CDec(txt_TipoDoc.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_TipoDoc, Comando)
                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Tipo de Documento com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until a valid code or non-numeric
                        ' text is entered.
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst_TipoDoc = Nothing
            Else
                ' Non-numeric text, including empty, clears the label and error without
                ' cancelling, so focus may leave.
                lbl_TipoDoc.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            ' The catch never sets e.Cancel, so a failed lookup still lets focus leave the field.
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click
        Try
            ' Records this form's name in shared state before the search form opens.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
