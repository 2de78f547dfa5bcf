' Deletes a capital-quota entry together with the receivable or payable title it generated, and
' drives the accounting-table lookup field on the same form. The deletion routine picks the
' master, installment and receipt-key names by type, stamps the update date and user on the master
' and on each installment, then deletes the dependent rows before the master and finally the quota
' row. The accounting-table textbox can open a search form by button or by the configured key,
' open the detail form by link, filter typed characters, and on validation fetch the description.
' The globals frm_Nome and Codigo_Pesquisado are set just before the other forms are opened.
Imports System.ComponentModel

Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after every delete has run. An early exit or a caught exception leaves the
    ''' default False.
    ''' </summary>
    Private Function Exclui_Baixa_Titulos_APagar_AReceber(ByVal Cod_Lancamento As Integer, ByVal Nr_Tipo As Integer) As Boolean

        Try
            ' The quota row is deleted by the numeric ID in lbl_ID, so without one nothing is
            ' touched and False is returned.
            If Not IsNumeric(lbl_ID.Text) Then Exit Function

            Loading_Inicia(False)

            Dim Nm_TabelaMaster As String = String.Empty
            Dim Nm_TabelaDetalhe As String = String.Empty
            Dim Nm_Chave_Recibo As String = String.Empty
            ' Type 0 uses the receivable tables and CD_LANCAMENTO_CR for receipts. Type 1 uses the
            ' payable tables and CD_LANCAMENTO_CP.
            If Nr_Tipo = 0 Then
                Nm_TabelaMaster = "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER"
                Nm_TabelaDetalhe = "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS"
                Nm_Chave_Recibo = "CD_LANCAMENTO_CR"
            ElseIf Nr_Tipo = 1 Then
                Nm_TabelaMaster = "DBO.TBL_FINANCEIRO_TITULOS_APAGAR"
                Nm_TabelaDetalhe = "DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS"
                Nm_Chave_Recibo = "CD_LANCAMENTO_CP"
            End If

            '******************************* ATUALIZANDO USUÁRIO QUE ALTEROU E DATA ATUALIZAÇÃO *****************************
            ConexaoBd.CnBanco.Execute("UPDATE " + Nm_TabelaMaster + " SET DT_ATUALIZACAO = GETDATE(), CD_USUARIOAT = " + CStr(Codigo_Usuario) + " WHERE CD_LANCAMENTO = " & Cod_Lancamento)

            Dim SQL As String = ""
            Dim rs As New ADODB.Recordset
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Installment numbers are read first so each installment gets its own update stamp
                ' before all of them are deleted in one call.
                SQL = " SELECT NR_PARCELA FROM " + Nm_TabelaDetalhe + " WHERE CD_LANCAMENTO = " & Cod_Lancamento & ""
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                ' The client-side cursor makes RecordCount available. A title with no installments
                ' skips the loop.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE " + Nm_TabelaDetalhe + " SET DT_ATUALIZACAO = GETDATE(), CD_USUARIOAT = " + CStr(Codigo_Usuario) + " WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)
                        .MoveNext()
                    End While
                End If
                .Close()
                rs = Nothing
            End With

            '******************************* EXCLUIR PARCELAS DE TÍTULOS *****************************
            Deleta_RegTabela(Nm_TabelaDetalhe, "CD_LANCAMENTO", CStr(Cod_Lancamento))

            '******************************* EXCLUINDO OS RECIBOS DE BAIXA PARA O TÍTULO  *****************************
            Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", Nm_Chave_Recibo, CStr(Cod_Lancamento))

            '******************************* EXCLUINDO OS DOCUMENTOS DA BIBLIOTECA *****************************
            Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" + Me.Name + "' AND CD_REFERENCIA = " & Cod_Lancamento & ")")

            '******************************* EXCLUINDO O DESDOBRAMENTO *****************************
            If Nr_Tipo = 0 Then
                ' For receivables, split-cost rows with origins 4 and 2 and the linked
                ' credit-limit entry are removed.
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & Cod_Lancamento & ") AND (CD_ORIGEM = 4)")
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & Cod_Lancamento & ") AND (CD_ORIGEM = 2)")
                Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", "CD_LANCAMENTO_CR = " & Cod_Lancamento)
            ElseIf Nr_Tipo = 1 Then
                ' For payables, only split-cost rows with origin 3 are removed.
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & Cod_Lancamento & ") AND (CD_ORIGEM = 3)")
            End If

            '******************************* EXCLUINDO O LANÇAMENTO MASTER ****************************************
            Deleta_Dados(Nm_TabelaMaster, "(CD_LANCAMENTO = " & Cod_Lancamento & ")")

            '******************************* EXCLUINDO O LANÇAMENTO DE COTA DE CAPITAL ****************************************
            Deleta_Dados("TBL_ENTIDADES_COTA_CAPITAL", "(CD_ID = " & lbl_ID.Text & ")")

            Loading_Fim(False)

            Return True

        Catch ex As Exception
            ' The method name is appended to the error text. The function then ends with False,
            ' and Loading_Fim is not called.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub lkbTabelaContabil_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbTabelaContabil.LinkClicked
        ' The flag is set before the detail form opens. Codigo_Pesquisado changes only when the
        ' box holds a number, so a non-numeric box leaves the previous value in place.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txtTabelaContabil.Text) Then
            Codigo_Pesquisado = CLng(txtTabelaContabil.Text)
        End If
        Centra_Detalhamento(My.Forms.frm_Tabela_Contabil, 1)
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTabelaContabil.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq runs the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnTabelaContabil_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtTabelaContabil_GotFocus(sender As Object, e As System.EventArgs) Handles txtTabelaContabil.GotFocus
        ComFocus(Me, txtTabelaContabil, "Código da Tabela Contábil.", 0)
    End Sub

    Private Sub txtTabelaContabil_LostFocus(sender As Object, e As System.EventArgs) Handles txtTabelaContabil.LostFocus
        SemFocus(Me, txtTabelaContabil, 1)
    End Sub

    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        ' Each typed character is replaced by the code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As System.EventArgs) Handles btnTabelaContabil.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name first, and the form name is also passed to the
            ' search call.
            Centra_Pesquisa(My.Forms.frm_PesqTabela_Contabil, "frm_Entidades_Cota_Capital", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaContabil.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely.
            If txtTabelaContabil.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtTabelaContabil.Text) Then

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status text paint before the blocking query runs.
                System.Windows.Forms.Application.DoEvents()

                ' ISNULL turns a null description into an empty string. An empty string is also
                ' the fallback passed in, so a missing code and a blank description look the same
                ' here.
                Dim sRetorno As String = Trim(retornarValorConsulta(Of String)($"SELECT ISNULL(DS_TABELA_CONTABIL, '') FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = {txtTabelaContabil.Text}", "", False))

                If String.IsNullOrWhiteSpace(sRetorno) Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtTabelaContabil, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until a code that exists is entered or the
                    ' text is made non-numeric.
                    e.Cancel = True
                Else
                    lblTabelaContabil.Text = sRetorno
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtTabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Any non-numeric text, including empty, clears the description and the error icon
                ' without querying.
                lblTabelaContabil.Text = ""
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtTabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try

    End Sub

End Class
