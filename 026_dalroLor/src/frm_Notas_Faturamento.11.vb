' Two form routines query the database through ADODB and the shared helpers, and they are
' independent of each other. Verif_Duplicidade looks for an entry with the same supplier code and
' document number and offers to load it through Localizar. Get_Cotacao_Moeda fills the rate box
' for the chosen currency and then calls Formata_Campos.
Imports ADODB

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Verif_Duplicidade()
        Try
            ' The routine returns silently unless both boxes are numeric; the supplier code goes
            ' into the SQL unquoted, as a number.
            If Not IsNumeric(txt_Cliente.Text) Or Not IsNumeric(ed_Documento.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            Dim Sql As String

            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so RecordCount returns the real number of rows.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_LANCAMENTO " & _
                      "FROM DBO.TBL_NOTAS_FATURAMENTO " & _
                      "WHERE (CD_FORNECEDOR = " & txt_Cliente.Text & ") AND " & _
                      "(NR_DOCUMENTO = '" & Replace(ed_Documento.Text, "'", "''") & "')"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' The box asks Yes or No, and the entry is opened only
                    ' when the user answers Yes.
                    If MsgBox("REGISTRO DUPLICADO." & Chr(13) & "Deseja Visualizar o Lançamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Application.DoEvents()
                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If
                        ' Only the first matching row's code is taken, and it is stored before
                        ' Localizar is called.
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Localizar()
                    End If
                Else
                    ' When no duplicate is found, the routine closes the recordset, resets the
                    ' status and returns early.
                    .Close()
                    Rst = Nothing
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                .Close()
                Rst = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On an error, the status text keeps its "Aguarde" message.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Get_Cotacao_Moeda()
        Try
            ' A non-numeric currency code leaves the rate unchanged and skips formatting.
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            ' The count and the lookup keep positive rates only; the lookup takes the newest
            ' first: dated rates 5.2 then 0 give 5.2.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no positive rate for the currency, the rate defaults to 1.
                txt_VlCotacao.Text = 1
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
