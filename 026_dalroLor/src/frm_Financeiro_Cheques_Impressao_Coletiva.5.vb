' Validates a date range and a checking-account code, then drives bulk check printing from a grid
' of entries. The date handlers format what is typed, copy the initial date into the final date,
' and flag a final date earlier than the initial one on the main form's error provider. The
' account validator looks the code up with a query that depends on the logged user, the
' account-control setting and the user's group, and opens the search form for non-numeric text.
' Both menu handlers commit grid edits, rewrite the X_GERAR flags in a per-user temporary table,
' reload the grid, refresh the totals and print only when that table holds a selected row for this
' user.
Imports ADODB
Imports System.Data.OleDb
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Cheques_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

#Region " Validações "

    ''' <summary>
    ''' If Format_Data rejects the text, Cancel keeps focus in the box and no icon is cleared. A
    ''' valid date is mirrored into the final box, so one entry gives a one-day range. Clearing the
    ''' initial date clears the final date too.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial_BomPara.Validating
        Try
            If Trim(txt_DtInicial_BomPara.Text) <> "" Then
                If Format_Data(txt_DtInicial_BomPara, txt_DtInicial_BomPara.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                txt_DtFinal_BomPara.Text = txt_DtInicial_BomPara.Text
            Else
                txt_DtFinal_BomPara.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_BomPara, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_BomPara, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal_BomPara.GotFocus
        ComFocus(Me, txt_DtFinal_BomPara, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal_BomPara.LostFocus
        SemFocus(Me, txt_DtFinal_BomPara, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_BomPara.KeyPress
        ' The typed character's code goes through Numeros, and the code it returns replaces the
        ' key that was pressed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An earlier final date only shows an error icon and does not set Cancel, so the user can
    ''' still leave the box. For example, initial 10/05 with final 01/05 shows the message, while
    ''' final 15/05 clears both icons.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal_BomPara.Validating
        Try
            If Trim(txt_DtFinal_BomPara.Text) <> "" Then
                If Format_Data(txt_DtFinal_BomPara, txt_DtFinal_BomPara.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' The IsDate check on the initial box stops CDate from failing when that box is
                ' empty or invalid. The final text has already passed Format_Data at this point.
                If IsDate(txt_DtInicial_BomPara.Text) AndAlso CDate(txt_DtFinal_BomPara.Text) < CDate(txt_DtInicial_BomPara.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_BomPara, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_BomPara, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_BomPara, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty final box takes the initial date, which may itself be empty.
                If Not IsDate(txt_DtFinal_BomPara.Text) Then
                    txt_DtFinal_BomPara.Text = txt_DtInicial_BomPara.Text
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Controle Conta Corrente "
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' The key is passed through Letras with True, and the result replaces the typed character.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The search key opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' An empty code shows an error without cancelling, so the user can leave the field. A code
    ''' that a lookup rejects cancels and holds focus. Text equal to txt_DescCampo skips the check
    ''' and leaves the label and icon unchanged.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If txt_Conta_Corrente.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_Conta_Corrente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                    Application.DoEvents()

                    Dim RD_Conta_Corrente As New Recordset

                    Dim SQL As String

                    With RD_Conta_Corrente
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' There are three query shapes. With no user code (0), the view must match
                        ' the branch exactly. When account control is off, the view also accepts
                        ' accounts flagged for all branches. Otherwise the code must appear in the
                        ' access table for the group or the user, and also match the branch and
                        ' the company.
                        If Codigo_Usuario <> 0 Then
                            If Usa_Controle_Conta_Corrente = 0 Then
                                ' An account of the company flagged to show in all branches
                                ' passes from any branch, but X_ATIVO and the code are still required.
                                SQL = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")" & " AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                ' A numeric group code makes the check use group permissions
                                ' instead of the individual user's.
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                                Else
                                    SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                                End If
                            End If
                        Else
                            SQL = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If

                        ' The client-side cursor set above gives ADO a real RecordCount, so the
                        ' zero test below works.
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RD_Conta_Corrente, SQL)
                        SQL = String.Empty
                        ' No matching row cancels validation and keeps focus until a valid code is
                        ' entered.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The description from the first returned row is shown next to the
                            ' code.
                            lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With

                    RD_Conta_Corrente = Nothing
                ElseIf txt_Conta_Corrente.Text <> "" Then
                    ' The form name is stored in frm_Nome before the search form opens. If the box
                    ' still holds non-numeric text after the search, the box, the label and the
                    ' icon are cleared.
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub
#End Region

    ''' <summary>
    ''' Commits any selection changes to the temporary table and refreshes the totals. Check
    ''' printing runs only if at least one row of this user is flagged in the database.
    ''' </summary>
    Private Sub mnu_Cheques_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Cheques.Click
        Try
            Dim Gerado As Boolean = False

            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If

            Dim Indice As Integer = 0

            ' Either an uncommitted checkbox edit or pending dataset changes trigger the
            ' write-back. EndEdit commits the edit so the cell values read below are current.
            If dgv_Titulos.IsCurrentCellDirty Or Ds_Titulos.HasChanges Then
                dgv_Titulos.EndEdit()

                Dim DbBuilder = New OleDbCommandBuilder(Dt_Adapter)

                Ds_Titulos.Tables(0).GetChanges()

                ' Every flag for this user is reset first, so a row whose cell is DBNull ends up
                ' as 0 rather than keeping an older selection.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

                For Indice = 0 To dgv_Titulos.RowCount - 1 Step +1
                    If Not IsDBNull(dgv_Titulos.Rows(Indice).Cells("X_GERAR").Value) Then
                        ' Each non-null cell is written by CD_LANCAMENTO. Convert.ToInt32 turns a
                        ' checked True into 1 and False into 0.
                        CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA SET X_GERAR = " & Convert.ToInt32(dgv_Titulos.Rows(Indice).Cells("X_GERAR").Value) & " WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(Indice).Cells("CD_LANCAMENTO").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                    End If
                Next

            End If

            ' The grid is reloaded so the dataset reflects the flags just stored before the totals
            ' are computed.
            Carrega_Grid()

            For Indice = 0 To dgv_Titulos.RowCount - 1
                ' Gerado becomes True if the cell at index 8 of any row holds True.
                If dgv_Titulos.Rows(Indice).Cells(8).Value = True Then
                    Gerado = True
                End If
            Next

            If Gerado = True Then
                ' Compute runs only when something is selected, because a SUM over no matching
                ' rows gives DBNull, which CDbl cannot convert. For example, selected cheques of
                ' 100 and 250.50 show 350.5 as the total and 2 as the count.
                lbl_VlGerar.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA").Compute("SUM(VL_CHEQUE)", "X_GERAR = 1"))
                lbl_NrDocumentos.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA").Compute("COUNT(CD_LANCAMENTO)", "X_GERAR = 1"))
            Else
                lbl_VlGerar.Text = "0,00"
                lbl_NrDocumentos.Text = "0"
            End If

            ' The print decision uses the database count for this user, not the grid totals above.
            If Busca_Count("TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA", "X_GERAR = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Cheque a Imprimir.", vbExclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Call Relatorio()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same sequence as mnu_Cheques, so a change to one usually belongs in both. Only the
    ''' final report call differs.
    ''' </summary>
    Private Sub mnu_Copia_Cheque_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Copia_Cheque.Click
        Try
            Dim Gerado As Boolean = False

            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If

            Dim Indice As Integer = 0

            If dgv_Titulos.IsCurrentCellDirty Or Ds_Titulos.HasChanges Then
                dgv_Titulos.EndEdit()

                Dim DbBuilder = New OleDbCommandBuilder(Dt_Adapter)

                Ds_Titulos.Tables(0).GetChanges()

                ' Same reset as in mnu_Cheques: this user's flags go to 0 before the non-null grid
                ' values are written back.
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

                For Indice = 0 To dgv_Titulos.RowCount - 1 Step +1
                    If Not IsDBNull(dgv_Titulos.Rows(Indice).Cells("X_GERAR").Value) Then
                        CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA SET X_GERAR = " & Convert.ToInt32(dgv_Titulos.Rows(Indice).Cells("X_GERAR").Value) & " WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(Indice).Cells("CD_LANCAMENTO").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                    End If
                Next

            End If

            Carrega_Grid()

            For Indice = 0 To dgv_Titulos.RowCount - 1
                If dgv_Titulos.Rows(Indice).Cells(8).Value = True Then
                    Gerado = True
                End If
            Next

            If Gerado = True Then
                lbl_VlGerar.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA").Compute("SUM(VL_CHEQUE)", "X_GERAR = 1"))
                lbl_NrDocumentos.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA").Compute("COUNT(CD_LANCAMENTO)", "X_GERAR = 1"))
            Else
                lbl_VlGerar.Text = "0,00"
                lbl_NrDocumentos.Text = "0"
            End If

            ' As in mnu_Cheques, the copy report runs only when the temporary table has a row
            ' flagged 1 for this user.
            If Busca_Count("TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA", "X_GERAR = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Cheque a Imprimir.", vbExclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Call Relatorio_Copia_Cheque()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
