' Runs the Reduction Z / LMC integration for fiscal coupon exits and manages the entity field used
' when those exits are grouped. The generator asks for confirmation and checks the filter fields
' through the shared ErrorProvider. It then reads the matching LCTOFIS rows and passes each SERIE
' to Mivorio_Tributario.LctoFisSai_Reducao_Z while showing progress. The entity handlers look up
' an entity by code or name when the field is validated, and open frm_PesqEntidades otherwise. The
' grouping combo enables or clears the entity controls.
Imports ADODB
Imports nMivorio_NFe
Imports System.ComponentModel
Imports jalneMex
Imports System.Reflection

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

#Region "TRIBUTACAO"
#Region "SAIDAS"

    ''' <summary>
    ''' Only launches with SERIE set generate work. Each selected row is one call to
    ''' LctoFisSai_Reducao_Z, in recordset order.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z()
        Dim Rs1 As ADODB.Recordset = Nothing
        Try

            If (MsgBox("Gerar integração das REDUÇÕES Z / LMCs ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No) Then
                Exit Sub
            End If
            '......................................................................................... consiste dados
            If IsDate(txt_DtInicial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe Data Inicial.")
            If IsDate(txt_DtFinal.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe Data Válida.")
            If IsNumeric(txt_Empresa.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe Empresa.")
            If IsNumeric(txt_Filial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe Filial.")
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Dados Inválidos na Tela !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '......................................................................................... consiste dados
            Dim Mensagens As String

            ' Cancelled launches ('C') are excluded, and the company and branch numbers go into
            ' the filter as typed.
            Mensagens = " WHERE LCTOFIS.ST_LANCAMENTO <> 'C'"
            Mensagens += " AND LCTOFIS.CD_FILIAL = " & txt_Filial.Text & " AND LCTOFIS.CD_EMPRESA = " & txt_Empresa.Text & " "

            ' Both ends are inclusive and formatted yyyy-MM-dd, so 01/03/2024 to 31/03/2024
            ' becomes '2024-03-01' and '2024-03-31'.
            Mensagens += " AND LCTOFIS.DT_EMISSAO >= '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "' AND LCTOFIS.DT_EMISSAO <= '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "'"

            Rs1 = New ADODB.Recordset
            With Rs1
                .ActiveConnection = CnBanco
                ' A client-side cursor is set before Open so that RecordCount holds the real row
                ' count used for the empty check and the progress bar.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Restricts the common filter to rows with CD_FATO_GERADOR = 1 whose RED_Z_GERADA flag
            ' is 'S'.
            Dim W_CMD As String = "SELECT * FROM LCTOFIS" & Mensagens & " AND LCTOFIS.CD_FATO_GERADOR = 1 AND LCTOFIS.RED_Z_GERADA = 'S'"

            Rs1.Open(W_CMD, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            W_CMD = String.Empty

            If Rs1.RecordCount > 0 Then

                ' These form-level counters drive the caption percentage. Nr_Registro_Atual starts
                ' at 1, so the percentage counts the row about to be processed.
                Nr_Registro = Rs1.RecordCount
                Nr_Registro_Atual = 1

                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = Rs1.RecordCount
                Application.DoEvents()

                Dim Mivorio_Tributario As New Mivorio_Tributario

                Rs1.MoveFirst()
                Do While Not Rs1.EOF

                    ' With 8 rows, the third pass shows (3 / 8) * 100 = 37.50 %, and the last pass
                    ' shows 100.00 %.
                    Me.Text = "INTEGRAÇÃO XML SAÍDAS / CUPONS FISCAIS" & " - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "###,###,###,##0.00") & " %"
                    txt_Processados.Text = "Processando Registro " & Nr_Registro_Atual & " de " & Nr_Registro & ": " & Rs1.Fields("SERIE").Value

                    Application.DoEvents()
                    ' The second argument is passed as False on every call.
                    Mivorio_Tributario.LctoFisSai_Reducao_Z(Rs1.Fields("SERIE").Value, False)

                    ' The bar maximum equals RecordCount and one step is added per row, so the bar
                    ' ends exactly full.
                    ProgressBar.Value = ProgressBar.Value + 1
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Application.DoEvents()

                    Rs1.MoveNext()
                Loop

                MsgBox("Processamento das Reduções Z Finalizado !", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Não há Dados para o Filtro definido !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            Rs1.Close() : Rs1 = Nothing
            Rs1 = Nothing

        Catch ex As Exception
            ' Closes the recordset only if it is still open, so an error raised after Close is not
            ' followed by a second Close.
            If Rs1 IsNot Nothing AndAlso Rs1.State <> ObjectStateEnum.adStateClosed Then Rs1.Close()
            Call Trata_Erros(ex.Message & ".Erro na Rotina: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Informe o Código ou Descrição da Entidade", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Letras decides which typed character is kept, with False passed as its option.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ".Erro na Rotina: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' When the text equals txt_DescCampo, nothing is looked up and the error state is left
            ' unchanged.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Pesquisando Dados "
                Application.DoEvents()

                Dim Rs As New ADODB.Recordset
                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' A number is matched either as the exact code or as part of the name. The ORDER
                ' BY puts the exact code match first, so typing 12 shows entity 12's name ahead of
                ' names containing "12".
                Dim CMD As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM ENTIDADE WHERE ENTIDADE.DS_ENTIDADE LIKE '%" & txt_Entidade.Text & "%' OR ENTIDADE.CD_ENTIDADE = " & txt_Entidade.Text & " ORDER BY CASE WHEN ENTIDADE.CD_ENTIDADE = " & txt_Entidade.Text & " THEN 0 ELSE 1 END, ENTIDADE.CD_ENTIDADE"
                Rs.Open(CMD, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                CMD = String.Empty
                If Rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Entidade não Encontrada.")
                    ' Cancelling keeps focus in the field until a value that exists is entered.
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = Rs.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, String.Empty)
                End If
                Rs.Close() : Rs = Nothing
                Rs = Nothing
            ElseIf txt_Entidade.Text <> String.Empty Then
                ' frm_Nome holds the first 19 characters of the form name plus ",,,lbl_Entidade"
                ' before the search form opens. This differs from the plain Me.Name used by the
                ' button.
                frm_Nome = Mid(Name, 1, 19) & ",,,lbl_Entidade"
                Call Centra_Pesquisa(frm_PesqEntidades, "Pesquisa de Entidades (Grupos de Empresa, Filiais e Fornecedores)")
                ' If the search does not leave a numeric code in the field, the leftover text is
                ' cleared so that no unresolved name stays.
                If IsNumeric(txt_Entidade.Text) = False Then
                    txt_Entidade.Text = String.Empty : lbl_Entidade.Text = String.Empty
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, String.Empty)
                End If
            Else
                lbl_Entidade.Text = String.Empty
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, String.Empty)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ".Erro na Rotina: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "Pesquisa de Entidades (Grupos de Empresa, Filiais e Fornecedores)")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ".Erro na Rotina: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region
    Private Sub cmb_Agrupar_Saidas_Cupom_Fiscal_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedValueChanged
        ' Index 0 switches entity filtering off. It disables the four entity controls and also
        ' clears their text and error, so a stale entity is not kept. Any other index only
        ' re-enables the controls.
        If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
            txt_Entidade.Enabled = False
            btn_Entidade.Enabled = False
            lbl_Entidade.Enabled = False
            lab_Entidade.Enabled = False
            txt_Entidade.Text = String.Empty
            lbl_Entidade.Text = String.Empty
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, String.Empty)
        Else
            txt_Entidade.Enabled = True
            btn_Entidade.Enabled = True
            lbl_Entidade.Enabled = True
            lab_Entidade.Enabled = True
        End If
    End Sub
#End Region
End Class
