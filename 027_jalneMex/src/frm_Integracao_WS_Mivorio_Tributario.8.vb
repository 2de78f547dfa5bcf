' Collects fiscal entry headers from LCTOFISCAB for one company, branch and accounting-date range,
' then passes each row in turn to a Mivorio_Tributario object for integration. The integration is
' either per coupon or grouped by document number, and a second routine uses the Z-reduction call.
' Both generators validate the form fields first, build a WHERE clause from them, open a
' client-side ADO recordset on CnBanco, and walk it while updating the window title,
' txt_Processados and ProgressBar. They also keep the shared counters Nr_Registro and
' Nr_Registro_Atual current. The entity box handlers check a typed code against TABELAS or open
' the entity search form.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Data.Common
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form


#Region "Objetos"


    ''' <summary>
    ''' Generates per-coupon output. SelectedIndex 0 of cmb_Agrupar_Saidas_Cupom_Fiscal works from
    ''' LCTOFISCAB_ID, and index 1 works from LCTOFISCAB_NR_DOCTO together with the entity code.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Cupom_Fiscal()

        Try

            If MsgBox("Tem certeza que deseja gerar o arquivo integrado?" _
                      , MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub


            ' Every invalid field is flagged before anything is checked, so all errors are marked
            ' at once and Verifica_ErrorProvider then decides whether to stop.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(ErrorProvider, txt_DtInicial, "Data Inicial Inválida !")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, "Data Final Inválida !")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, "Empresa Inválida !")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(ErrorProvider, txt_Filial, "Filial Inválida !")

            ' Index 1 sends txt_Entidade.Text to LctoFisSai_CupomFiscal, so the entity must be
            ' numeric in that mode even when the box is disabled.
            If txt_Entidade.Enabled Or cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 1 Then
                If Not IsNumeric(txt_Entidade.Text) Then Call Provider_Erro(ErrorProvider, txt_Entidade, "Entidade Inválida !")
            End If

            If Verifica_ErrorProvider(Me, ErrorProvider) Then
                MsgBox("Informações incorretas", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me) : Exit Sub
            End If


            Dim Filtro As String = ""

            ' Every query from this routine starts from this fixed lower bound on the header ID.
            Filtro = " WHERE A.LCTOFISCAB_ID > 7000"

            '---------------------------------------
            'Empresa
            '---------------------------------------
            Filtro &= " AND A.LCTOFISCAB_EMPRESA_ID = " & txt_Filial.Text & " AND A.LCTOFISCAB_OPERACAO_ID = " & txt_Empresa.Text & ""
            ' BETWEEN is inclusive, so entries dated on either boundary date are selected.
            Filtro &= " AND A.LCTOFISCAB_DTCONTABIL BETWEEN " & Format(CDate(txt_DtInicial.Text), "YYYY/MM/DD") & " AND " & Format(CDate(txt_DtFinal.Text), "YYYY/MM/DD") & ""


            ' The document range is added only when both boxes are numeric; otherwise no range is
            ' applied. In grouped mode it compares NR_DOCTO, and in the other mode it compares the
            ' header ID.
            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 1 Then
                If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                    Filtro &= " AND A.LCTOFISCAB_NR_DOCTO BETWEEN '" & txt_NrDocumento_Inicial.Text & "' AND '" & txt_NrDocumento_Final.Text & "'"
                End If
            Else
                If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                    Filtro &= " AND A.LCTOFISCAB_ID BETWEEN '" & txt_NrDocumento_Inicial.Text & "' AND '" & txt_NrDocumento_Final.Text & "'"
                End If
            End If


            ' A client-side cursor is needed so RecordCount gives the real row count, which the
            ' progress bar maximum and the empty check depend on.
            Dim Rst As New ADODB.Recordset : With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Query As String = ""

                ' Only the column that the loop later reads and passes on is selected.
                If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                    Query = "SELECT A.LCTOFISCAB_ID FROM LCTOFISCAB A" & Filtro & ""
                Else
                    Query = "SELECT A.LCTOFISCAB_NR_DOCTO FROM LCTOFISCAB A" & Filtro & ""
                End If

                .Open(Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                Query = String.Empty

                If .RecordCount > 0 Then

                    ' The counter starts at 1 so the title reaches 100% on the last row. With 4
                    ' rows the title shows 25.00%, 50.00%, 75.00% and then 100.00%.
                    Nr_Registro = .RecordCount : Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    ' DoEvents lets the form repaint between steps, because the whole loop runs on
                    ' the UI thread.
                    Application.DoEvents()

                    ' One integration object is created and reused for every row of the recordset.
                    Dim obj_Integracao_Properties As New Mivorio_Tributario

                    .MoveFirst()

                    Call Loading_Inicia()

                    Do While Not .EOF

                        Me.Text = "Mivorio Tributário - [ " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "#,##0.00") & "% ]"

                        If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                            txt_Processados.Text = "Registro >> " & Nr_Registro_Atual & " de " & Nr_Registro & " - Cupom Fiscal: " & .Fields("LCTOFISCAB_ID").Value
                        Else
                            txt_Processados.Text = "Registro >> " & Nr_Registro_Atual & " de " & Nr_Registro & " - Nr. Docto: " & .Fields("LCTOFISCAB_NR_DOCTO").Value
                        End If

                        Application.DoEvents()

                        ' In mode 0 the call gets the header ID with the third argument False and
                        ' an empty entity. In mode 1 it gets the document number with True and the
                        ' entity text.
                        If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                            obj_Integracao_Properties.LctoFisSai_CupomFiscal(.Fields("LCTOFISCAB_ID").Value, False, False, "", True)
                        Else
                            obj_Integracao_Properties.LctoFisSai_CupomFiscal(.Fields("LCTOFISCAB_NR_DOCTO").Value, False, True, txt_Entidade.Text, True)
                        End If


                        ' The loop runs exactly RecordCount times, so Value never goes past the
                        ' Maximum set above.
                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1
                        Application.DoEvents()

                        .MoveNext()

                    Loop

                    ' Reached only when the loop completes. An exception jumps straight to Catch
                    ' and skips Loading_Fim and the recordset Close.
                    Call Loading_Fim()

                    MsgBox("Processo Concluído", MsgBoxStyle.Information, My.Application.Info.Title)

                Else

                    ' No row matched the filter, so no integration call is made.
                    MsgBox("Não existem dados para gerar o arquivo da Integração", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                End If

                .Close()
                Rst = Nothing

            End With

        Catch ex As Exception

            ' The current method name is appended so the logged message shows which routine
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub


    ''' <summary>
    ''' Z-reduction variant. It does not check the entity, always selects LCTOFISCAB_ID and calls
    ''' LctoFisSai_Reducao_Z for each row.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z()

        Try

            If MsgBox("Tem certeza que deseja gerar o arquivo integrado?" _
                      , MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub


            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(ErrorProvider, txt_DtInicial, "Data Inicial Inválida !")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, "Data Final Inválida !")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, "Empresa Inválida !")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(ErrorProvider, txt_Filial, "Filial Inválida !")

            If Verifica_ErrorProvider(Me, ErrorProvider) Then
                MsgBox("Informações incorretas", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me) : Exit Sub
            End If

            Dim Filtro As String = ""

            Filtro = " WHERE A.LCTOFISCAB_ID > 7000"

            '---------------------------------------
            'Empresa
            '---------------------------------------
            Filtro &= " AND A.LCTOFISCAB_EMPRESA_ID = " & txt_Filial.Text & " AND A.LCTOFISCAB_OPERACAO_ID = " & txt_Empresa.Text & ""
            Filtro &= " AND A.LCTOFISCAB_DTCONTABIL BETWEEN " & Format(CDate(txt_DtInicial.Text), "YYYY/MM/DD") & " AND " & Format(CDate(txt_DtFinal.Text), "YYYY/MM/DD") & ""


            ' Here the document range applies only in grouped mode. In mode 0 no ID range is
            ' added, unlike the per-coupon routine.
            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 1 Then
                If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                    Filtro &= " AND A.LCTOFISCAB_NR_DOCTO BETWEEN '" & txt_NrDocumento_Inicial.Text & "' AND '" & txt_NrDocumento_Final.Text & "'"
                End If
            End If

            Dim Rst As New ADODB.Recordset : With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Query As String = "SELECT A.LCTOFISCAB_ID FROM LCTOFISCAB A" & Filtro & ""

                .Open(Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                Query = String.Empty

                If .RecordCount > 0 Then

                    Nr_Registro = .RecordCount : Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Dim obj_Integracao_Properties As New Mivorio_Tributario

                    .MoveFirst()

                    Call Loading_Inicia()

                    Do While Not .EOF

                        Me.Text = "Mivorio Tributário - [ " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "#,##0.00") & "% ]"

                        txt_Processados.Text = "Registro >> " & Nr_Registro_Atual & " de " & Nr_Registro & " - Cupom Fiscal: " & .Fields("LCTOFISCAB_ID").Value
                        Application.DoEvents()

                        ' Each header ID is sent with the arguments False and True, whatever
                        ' grouping is selected.
                        obj_Integracao_Properties.LctoFisSai_Reducao_Z(.Fields("LCTOFISCAB_ID").Value, False, True)
                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1
                        Application.DoEvents()

                        .MoveNext()

                    Loop

                    Call Loading_Fim()

                    MsgBox("Processo Concluído", MsgBoxStyle.Information, My.Application.Info.Title)

                Else

                    MsgBox("Não existem dados para gerar o arquivo da Integração", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                End If

                .Close()
                Rst = Nothing

            End With

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub


#End Region

#Region "Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' Focus handlers are paired: ComFocus on entry and SemFocus on exit, both with 1 as the
        ' last argument.
        Call ComFocus(txt_Entidade, 428, 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(txt_Entidade, 1)

    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by what Letras returns for it with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            ' Pressing the key stored in Cd_Campo_Pesq runs the search button handler, the same as
            ' clicking it.
            If e.KeyCode = Cd_Campo_Pesq Then Me.btn_Entidade_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            '------------------------------------------------------
            'Verifica se a pesquisa usando as setas foi efetuada!
            '------------------------------------------------------
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            ' A numeric code is accepted only if one TABELAS row has both TABELA_ID and
            ' TABELA_CODIGO equal to it and TABELA_TP_TABELA = 8.
            If IsNumeric(txt_Entidade.Text) Then

                st_Status.Text = "Verificando Entidade..." : Application.DoEvents()

                Dim Rst As New ADODB.Recordset : With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Query As String = "SELECT TABELA_ID, TABELA_DESCRICAO FROM TABELAS" & _
                                          " WHERE TABELA_ID = " & txt_Entidade.Text & _
                                          " AND TABELA_CODIGO = " & txt_Entidade.Text & _
                                          " AND TABELA_TP_TABELA = 8"

                    .Open(Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Query = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(ErrorProvider, txt_Entidade, "Código Inexistente")
                        ' Cancelling validation keeps focus on the box until a valid code is
                        ' entered or the box is cleared.
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("TABELA_DESCRICAO").Value
                        ' Passing an empty message clears any earlier error mark on the box.
                        Call Provider_Erro(ErrorProvider, txt_Entidade, "")
                    End If

                    .Close()
                    Rst = Nothing

                End With

            Else
                If txt_Entidade.Text <> "" Then
                    ' frm_Nome is set to the first 19 characters of this form's name plus an
                    ' underscore just before the search form opens.
                    frm_Nome = Mid(Me.Name, 1, 19) + "_"
                    Call Centra_Pesquisa(frm_PesqEntidades, "Pesquisa de Entidades")

                    ' If the search leaves non-numeric text, for example a typed "abc" with
                    ' nothing picked, the box, its label and its error mark are cleared.
                    If Not IsNumeric(txt_Entidade.Text) Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Call Provider_Erro(ErrorProvider, txt_Entidade, "")
                    End If
                Else
                    ' An empty box is allowed here; whether an entity is required is checked only
                    ' when a file is generated.
                    lbl_Entidade.Text = ""
                    Call Provider_Erro(ErrorProvider, txt_Entidade, "")
                End If

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

#End Region

End Class
