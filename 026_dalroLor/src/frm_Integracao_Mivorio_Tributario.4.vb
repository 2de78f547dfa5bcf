' Handles the company and branch lookup boxes, the document-number range boxes and the
' tax-information generation run of this form. Pressing the search key or a button opens a search
' form. Leaving the company or branch box queries the database through the shared connection
' CnBanco, then either shows the name or sets an alert on frm_Principal.ErrorProvider. The branch
' query filters by Codigo_Empresa, so that value must already hold the chosen company when a
' branch is validated. Gerar_Arquivo_Saidas_Vendas reads the same ErrorProvider alerts and stops
' while Verifica_ErrorProvider reports any; otherwise it hands each matching outgoing fiscal entry
' to one Mivorio_Tributario instance.
Imports ADODB
Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

#Region "Procedures Empresa"
#Region " txt_Empresa_KeyDown "
    ''' <summary>
    ''' Only the key held in Cd_Campo_Pesq does anything here: it opens the same company search as
    ''' the button, passing the key event through as the click arguments.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)
        Catch Excecao As Exception
            ' Every handler in this form reports exceptions through Trata_Erros, with the method
            ' name added to the message, instead of rethrowing them.
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " txt_Empresa_Validating "
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            Dim Rs_Empresa As ADODB.Recordset
            Dim Ds_Empresa As String
            ' When the box holds the txt_DescCampo value, validation stops here, and the label and
            ' any existing alert are left unchanged.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, because the code is placed unquoted in the SQL;
            ' for example, 12 builds WHERE CD_EMPRESA = 12.
            If IsNumeric(txt_Empresa.Text) Then
                Rs_Empresa = New ADODB.Recordset
                With Rs_Empresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Ds_Empresa = "SELECT * FROM tb02_Empresa WHERE CD_EMPRESA = " & txt_Empresa.Text
                    .Open(Ds_Empresa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Ds_Empresa = vbNullString

                    ' With a client-side cursor, RecordCount holds the real row count, so zero
                    ' means no company has this code; setting Cancel keeps focus in the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "C¾digo da Empresa nÒo existe")
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("NM_RAZAOSOCIAL").Value
                        ' An empty message clears this box's alert, which lets the later
                        ' Verifica_ErrorProvider check pass for this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, vbNullString)
                    End If
                    .Close()
                End With
                Rs_Empresa = Nothing
            Else
                ' Non-numeric text clears the label and sets an alert but does not cancel, so
                ' focus can leave; the generation run still refuses to start while the alert
                ' stands.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "C¾digo da Empresa nÒo numÚrico")
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " btn_Empresa_Click "
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the search form,
            ' and the branch button follows the same order.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "Selecione uma Empresa...")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region
#End Region

#Region "Procedures Filial"

#Region " txt_Filial_GotFocus "
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, Me.txt_Filial, , 1)
    End Sub
#End Region

#Region " txt_Filial_LostFocus "
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
#End Region

#Region " txt_Filial_KeyPress "
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original code, so Numeros decides which key reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region " txt_Filial_KeyDown "
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " Exit_Campos "
    ''' <summary>
    ''' Unlike the company box, this handler checks for empty text first; it sets an alert for that
    ''' case without cancelling, so focus can still move on.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            Dim Rs_Filial As ADODB.Recordset
            Dim Ds_Filial As String
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial n„o pode estar em Branco")
                Exit Sub
            End If
            If txt_Filial.Text = txt_DescCampo Then Exit Sub


            If IsNumeric(txt_Filial.Text) Then
                Rs_Filial = New ADODB.Recordset
                With Rs_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch is looked up inside Codigo_Empresa. For example, branch 3 with
                    ' company 1 adds CD_FILIAL = 3 AND CD_EMPRESA = 1, so the same branch code can
                    ' be valid for one company and rejected for another.
                    Ds_Filial = "SELECT * FROM TB03_FILIAI WHERE TB03_FILIAI.CD_FILIAL = " & txt_Filial.Text & " AND TB03_FILIAI.CD_EMPRESA = " & Codigo_Empresa
                    .Open(Ds_Filial, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Ds_Filial = vbNullString

                    ' Zero rows means this branch does not exist under the current company, so
                    ' focus stays in the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial n„o existe")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = Rs_Filial.Fields("NM_filial").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, vbNullString)
                    End If
                    .Close()
                End With
                Rs_Filial = Nothing
            Else
                lbl_Filial.Text = ""
                ' Non-numeric text sets the same alert message as an empty box and does not
                ' cancel.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial n„o pode estar em Branco")
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " btn_Filial_Click "
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "Selecione uma Filial...")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#End Region

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, True, 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' The document-number boxes filter keys through NumerosP, not Numeros, and call ComFocus
        ' with True and 0, unlike the branch box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, True, 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, checks the inputs, then passes every outgoing sales entry of the
    ''' chosen branch and period to Mivorio_Tributario one at a time, showing progress on the form
    ''' caption, txt_Processados and the ProgressBar.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Vendas()
        Dim Rs_Sel As ADODB.Recordset = Nothing
        Try
            Dim CmdSQL_Aux1 As String
            Dim CmdSQL As String

            ' Answering No leaves before any check or query runs.
            If MsgBox("Confirma GeraÁ„o das InformaÁıes TributÛrias ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' These checks only set alerts and never exit. The single Verifica_ErrorProvider test
            ' below decides whether to stop, so every missing field is flagged in one pass.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Inicial n„o preenchida")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Final n„o preenchida")

            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa n„o preenchida")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial n„o preenchida")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("H· inconsistencias, ve os alertas que tem dentro da tela", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' Starting with WHERE 1 = 1 lets every filter after it begin with AND.
            CmdSQL = "WHERE 1 = 1"
            CmdSQL = CmdSQL & "   AND TB32_LCTOFISSAI.CD_FILIAL = " & txt_Filial.Text & "   AND TB32_LCTOFISSAI.CD_EMPRESA =  " & txt_Empresa.Text & ""
            ' CDate reads the text using the current culture. The backslashes force literal
            ' slashes, so the SQL date is always month/day/year; for example, day 5 of month 3 is
            ' written as '03/05/yyyy'.
            CmdSQL = CmdSQL & "   AND TB32_LCTOFISSAI.DT_DOCUMENTO BETWEEN '" & Format(CDate(txt_DtInicial.Text), "MM\/dd\/yyyy") & "'   AND '" & Format(CDate(txt_DtFinal.Text), "MM\/dd\/yyyy") & "'"

            ' The series filter is optional; blank or non-numeric series text keeps every series
            ' in the selection.
            If IsNumeric(txt_SerieNF.Text) Then
                CmdSQL = CmdSQL & " AND TB32_LCTOFISSAI.NR_SERIE = " & txt_SerieNF.Text & ""
            End If


            Rs_Sel = New ADODB.Recordset
            With Rs_Sel
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                CmdSQL_Aux1 = "SELECT * FROM TB32_LCTOFISSAI " & CmdSQL & ""
                .Open(CmdSQL_Aux1, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                CmdSQL_Aux1 = vbNullString

                If .RecordCount > 0 Then

                    ' Nr_Registro holds the total and Nr_Registro_Atual the current row. The
                    ' current row starts at 1, so the first row displays as 1/N.
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ' Maximum equals the row count, so after one increment per row the bar ends
                    ' exactly full.
                    ProgressBar.Maximum = .RecordCount
                    ' DoEvents lets the form repaint here and inside the loop, so the caption and
                    ' counters update while the loop runs on the UI thread.
                    Application.DoEvents()

                    ' One Mivorio_Tributario instance is created before the loop and reused for
                    ' every row.
                    Dim Qst_Tributario As New Mivorio_Tributario

                    .MoveFirst()
                    Do While Not .EOF

                        ' For example, row 3 of 8 gives (3 / 8) * 100 = 37.5, shown as 37.50 %.
                        Me.Text = "Processando... " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "##0.00") & " %"
                        ' ID_Conhecimento is shown here as the row key, then converted with CInt
                        ' and passed to LctoFisSai_Faturamento with False as its second argument.
                        txt_Processados.Text = "Processando...: " & Nr_Registro_Atual & "/" & Nr_Registro & " - " & .Fields("ID_Conhecimento").Value
                        Application.DoEvents()

                        'Monta o Arquivo para Saidas
                        Qst_Tributario.LctoFisSai_Faturamento(CInt(.Fields("ID_Conhecimento").Value), False)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1
                        Application.DoEvents()
                        .MoveNext()
                    Loop
                    ' This message appears only after every selected row has been passed on; an
                    ' exception inside the loop skips it and goes to the Catch block.
                    MsgBox("Final de GeraÁ„o de Informacoes da Escrita.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Else
                    ' No matching entries leaves the progress bar and the counters untouched.
                    MsgBox("N„o h· Informacoes Fiscais, para gerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If
                .Close()
            End With
            Rs_Sel = Nothing
        Catch Excecao As Exception
            ' Rs_Sel is declared outside the Try, so the Catch block can close it when it was
            ' created and is still open before reporting the error.
            If Rs_Sel IsNot Nothing AndAlso Rs_Sel.State = ObjectStateEnum.adStateOpen Then Rs_Sel.Close()
            Call Trata_Erros(Excecao.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
