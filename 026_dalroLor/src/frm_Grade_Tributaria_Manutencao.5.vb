' Handles the lookup fields and duplication buttons of a tax-grid maintenance form. The
' document-type, branch and state boxes follow one pattern: a numeric code is checked against the
' database when the box is validated, and its description is shown in the matching label. A search
' key or button opens a search form instead. Codes the database doesn't know keep focus in the
' box. The two duplication buttons ask for a target branch or state, then copy each grid row
' ticked in X_ATUALIZAR into a new item row with that target, and reload the grid.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel


Partial Public Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

#Region " TIPO DOCUMENTO "
    ''' <summary>
    ''' Only numeric text is looked up, filtered by both the typed code and Codigo_Empresa, so a
    ''' code that exists only for another company counts as not found. Non-numeric text clears the
    ''' label but leaves the box text unchanged.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            ' When the box holds exactly the value of Txt_DescCampo, no lookup is made and the
            ' label and error marker are left as they are.
            If txt_TipoDoc.Text = Txt_DescCampo Then Exit Sub
            If IsNumeric(txt_TipoDoc.Text) Then
                ' The status text is set and DoEvents is called so the status bar repaints before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Documento."
                Application.DoEvents()
                Dim Rst_Campo As New ADODB.Recordset
                With Rst_Campo
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount gives the real row count
                    ' that the test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Sql As String = "SELECT DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Campo, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling validation keeps focus in the box until a known code is
                        ' entered or the text is no longer numeric.
                        e.Cancel = True
                    Else
                        ' Only the first returned row is read, so if the query matches more than
                        ' one row the label shows the first.
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        ' Provider_Erro is called with an empty message instead of the not-found
                        ' text set on a failed lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Campo = Nothing
            Else
                lbl_TipoDoc.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            ' An exception is only reported through Trata_Erros; e.Cancel stays unset, so focus is
            ' allowed to leave the box.
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_TipoDoc_Click(sender As System.Object, e As System.EventArgs) Handles btn_TipoDoc.Click
        Try
            ' frm_Nome is set to this form's name before the search form opens.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " FILIAL "
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed key's code goes through NumerosP and is replaced by the code it returns.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the same path as clicking the branch
            ' search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the document-type check, but against the branch table. The branch code and
    ''' Codigo_Empresa are both in the filter, and an unknown code cancels validation.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = Txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Rst_Campo As New ADODB.Recordset
                With Rst_Campo
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Campo, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Campo = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " DUPLICA PARA OUTRA FILIAL "
    ''' <summary>
    ''' Codigo_Pesquisado is reset to 0 before the branch dialog opens and is read after it closes.
    ''' If it is still 0 or less, nothing is asked or copied. The confirmation prompt comes before
    ''' any insert, so answering No leaves the database untouched.
    ''' </summary>
    Private Sub btn_Duplicar_Dados_Pesquisados_Outra_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Duplicar_Dados_Pesquisados_Outra_Filial.Click
        Try
            Codigo_Pesquisado = 0
            Centra_Pesquisa_Sem_Maximizar(frm_Grade_Tributaria_Duplicar_Filial)
            If Codigo_Pesquisado > 0 Then
                ' EndEdit commits the grid's pending cell edit. Without it, a checkbox just ticked
                ' in X_ATUALIZAR might still hold its old value when the loop reads it.
                dgv_Pesquisa.EndEdit()
                Dim MinhaTabela = Ds_Pesquisa.Tables(0)
                Dim Objeto = New OleDbCommandBuilder(Dt_Adapter)
                Dim tb As DataTable = MinhaTabela.GetChanges
                If MsgBox("CONFIRMA DUPLICAR DADOS PARA FILIAL - " & Codigo_Pesquisado & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Dim Atualizou As Boolean = False
                ' Each ticked row gets its own INSERT ... SELECT. For example, with rows whose
                ' CD_ID is 10 and 12 ticked and branch 5 chosen, two new rows are written, each a
                ' copy of its source with CD_FILIAL set to 5.
                For R As Integer = 0 To dgv_Pesquisa.RowCount - 1
                    If dgv_Pesquisa.Rows(R).Cells("X_ATUALIZAR").Value = 1 Then
                        frm_Principal.st_Status.Text = "Aguarde... Copiando Grade " & dgv_Pesquisa.Rows(R).Cells("CD_ID").Value & "."
                        Application.DoEvents()
                        ' Every listed column is copied from the source row except CD_FILIAL,
                        ' which takes the chosen branch, and CD_USUARIO and CD_USUARIOAT, which
                        ' both take Codigo_Usuario. CD_ID is not in the column list, so the copy
                        ' does not reuse the source key.
                        CnBanco.Execute("INSERT INTO DBO.TBL_GRADE_TRIBUTARIA_ITENS (CD_GRADE, CD_ESTADO,     CD_USUARIO,             CD_USUARIOAT,       AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_LUCRO, VL_PAUTA, AL_ICMS, AL_ICMS_SUBST, CD_CME_SAIDA, CD_CME_ENTRADA, CD_CLASSIFICACAO,     CD_FILIAL,             CD_EMPRESA, NR_PERCENTUAL_RED_ICMSST, CD_CME_SIMPLES_REMESSA, DS_OBSERVACOES, X_GERAR_GNRE_ST, CD_TIPODOCUMENTO, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL)SELECT                                      CD_GRADE, CD_ESTADO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_LUCRO, VL_PAUTA, AL_ICMS, AL_ICMS_SUBST, CD_CME_SAIDA, CD_CME_ENTRADA, CD_CLASSIFICACAO, " & Codigo_Pesquisado & ", CD_EMPRESA, NR_PERCENTUAL_RED_ICMSST, CD_CME_SIMPLES_REMESSA, DS_OBSERVACOES, X_GERAR_GNRE_ST, CD_TIPODOCUMENTO, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL FROM DBO.TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_ID = " & dgv_Pesquisa.Rows(R).Cells("CD_ID").Value, Options:=-1)
                        Atualizou = True
                    End If
                Next
                ' Atualizou is True only if at least one row was ticked. Only then is the grid
                ' reloaded through Carrega_Grid; otherwise the user is told nothing was selected.
                If Atualizou = True Then
                    MsgBox("DADOS DUPLICADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                    Call Carrega_Grid()
                Else
                    MsgBox("NENHUMA INFORMAÇÃO SELECONADA PARA DUPLICAR", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " DUPLICA PARA OUTRA UF "
    ''' <summary>
    ''' Works like the branch duplication but with the state dialog. Codigo_Pesquisado, the state
    ''' code picked there, replaces CD_ESTADO in each copy, while CD_FILIAL is copied from the
    ''' source row.
    ''' </summary>
    Private Sub btn_Duplicar_Dados_Pesquisados_Outra_UF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Duplicar_Dados_Pesquisados_Outra_UF.Click
        Try
            Codigo_Pesquisado = 0
            Centra_Pesquisa_Sem_Maximizar(frm_Grade_Tributaria_Duplicar_UF)
            If Codigo_Pesquisado > 0 Then
                dgv_Pesquisa.EndEdit()
                Dim MinhaTabela = Ds_Pesquisa.Tables(0)
                Dim Objeto = New OleDbCommandBuilder(Dt_Adapter)
                Dim tb As DataTable = MinhaTabela.GetChanges
                If MsgBox("CONFIRMA DUPLICAR DADOS PARA UF - " & Codigo_Pesquisado & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Dim Atualizou As Boolean = False
                For R As Integer = 0 To dgv_Pesquisa.RowCount - 1
                    If dgv_Pesquisa.Rows(R).Cells("X_ATUALIZAR").Value = 1 Then
                        frm_Principal.st_Status.Text = "Aguarde... Copiando Grade " & dgv_Pesquisa.Rows(R).Cells("CD_ID").Value & "."
                        Application.DoEvents()
                        ' Here the second selected value is Codigo_Pesquisado instead of
                        ' CD_ESTADO. For example, a ticked row with CD_ID 7 copied to state 35
                        ' gives a new row identical to row 7 except for CD_ESTADO 35 and the two
                        ' user columns.
                        CnBanco.Execute("INSERT INTO DBO.TBL_GRADE_TRIBUTARIA_ITENS (CD_GRADE,     CD_ESTADO,                 CD_USUARIO,             CD_USUARIOAT,       AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_LUCRO, VL_PAUTA, AL_ICMS, AL_ICMS_SUBST, CD_CME_SAIDA, CD_CME_ENTRADA, CD_CLASSIFICACAO, CD_FILIAL, CD_EMPRESA, NR_PERCENTUAL_RED_ICMSST, CD_CME_SIMPLES_REMESSA, DS_OBSERVACOES, X_GERAR_GNRE_ST, CD_TIPODOCUMENTO, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL)SELECT                                      CD_GRADE, " & Codigo_Pesquisado & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_LUCRO, VL_PAUTA, AL_ICMS, AL_ICMS_SUBST, CD_CME_SAIDA, CD_CME_ENTRADA, CD_CLASSIFICACAO, CD_FILIAL, CD_EMPRESA, NR_PERCENTUAL_RED_ICMSST, CD_CME_SIMPLES_REMESSA, DS_OBSERVACOES, X_GERAR_GNRE_ST, CD_TIPODOCUMENTO, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL FROM DBO.TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_ID = " & dgv_Pesquisa.Rows(R).Cells("CD_ID").Value, Options:=-1)
                        Atualizou = True
                    End If
                Next
                ' A reload happens only when an insert was issued. The loop does not stop on a
                ' failed insert: the exception goes to the catch, so rows inserted earlier stay
                ' and no success message appears.
                If Atualizou = True Then
                    MsgBox("DADOS DUPLICADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                    Call Carrega_Grid()
                Else
                    MsgBox("NENHUMA INFORMAÇÃO SELECONADA PARA DUPLICAR", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " ESTADOS "
    Private Sub txt_UF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub
    Private Sub txt_UF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub
    Private Sub txt_UF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The search key opens the state search exactly as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_UF_Click(sender, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Uses Numeros rather than NumerosP as the key filter for this box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Blank or whitespace text clears the label, the box and the error marker before the
    ''' Txt_DescCampo check. For a numeric code, the state name goes to the label and the box text
    ''' is replaced with DS_UF from the same row. Any non-numeric text, including a value that is
    ''' not blank, clears both the box and the label.
    ''' </summary>
    Private Sub txt_UF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try
            If Trim(txt_UF.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                lbl_UF.Text = ""
                txt_UF.Text = ""
                Exit Sub
            End If
            If txt_UF.Text = Txt_DescCampo Then Exit Sub
            If IsNumeric(txt_UF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()
                Dim Rst_Campo As New ADODB.Recordset
                With Rst_Campo
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the document-type and branch checks, this query has no company
                    ' filter, so the state code alone decides the match.
                    Dim Sql As String = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Campo, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields("DS_ESTADO").Value
                        ' Writing DS_UF into the box means it no longer holds the numeric code
                        ' typed by the user after a successful lookup.
                        txt_UF.Text = .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Campo = Nothing
            Else
                lbl_UF.Text = ""
                txt_UF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_UF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_UF.Click
        Try
            ' frm_Nome gets a "_Estados" suffix, so it differs from the bare form name left by the
            ' branch and document-type buttons.
            frm_Nome = Me.Name & "_Estados"
            ' The state search uses the generic three-column search form, passed "frm_Estados",
            ' with the same two False flags as the other lookups.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
