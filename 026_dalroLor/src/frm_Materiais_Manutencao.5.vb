' Resolves typed classification, sub-group, group and product codes to their descriptions, and
' runs bulk actions on the current user's rows of the temporary maintenance table. The sub-group,
' group and product boxes share one pattern. GotFocus and LostFocus show and clear a hint through
' ComFocus and SemFocus, and KeyPress filters characters through NumerosP. KeyDown with the
' Cd_Campo_Pesq key opens the lookup form, and Validating queries the database to fill the
' matching label or block the focus change. The select-all, select-none and clear buttons update
' TMP_MATERIAIS_MANUTENCAO rows filtered by Codigo_Usuario and then reload the grid through
' Carrega_Grid. Every handler reports exceptions through Trata_Erros with its own method name.
Imports ADODB
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient

Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus/SemFocus: 0 plain hint, 1 lookup hint / white back colour.
    Private Class Modulo
        Public Enum TipoAlerta
            Atencao = 0
            Informacao = 1
        End Enum
    End Class

    ''' <summary>
    ''' Text equal to txt_DescCampo is skipped without a query or a label change. Non-numeric text,
    ''' including an empty box, clears the label and the error icon and lets focus leave. A numeric
    ''' code that matches no row shows the error icon and sets e.Cancel, so the user cannot tab away
    ''' until the code is valid.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub

            ' The code is concatenated into the SQL without quotes, so only text that passes
            ' IsNumeric reaches the query; typing 12 produces WHERE CD_CLASSIFICACAO = 12.
            If IsNumeric(txt_Classificacao.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Classificacao As New ADODB.RecordsetClass
                With Rst_Classificacao
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives RecordCount the real number of rows; with a
                    ' server-side cursor ADO can report -1, which would never equal 0 and would
                    ' send an empty result into the Else branch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim StrSQL As String

                    StrSQL = "SELECT DS_CLASSIFICACAO" & _
                             " FROM DBO.TBL_MATERIAIS_CLASSIFICACAO" & _
                             " WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Classificacao, StrSQL)
                    StrSQL = ""

                    ' Only this lookup closes its recordset in a Finally, so the recordset is
                    ' closed even if reading the field throws; the outer Catch then reports the
                    ' error.
                    Try

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Only the first row's description is shown; the value is assigned
                            ' straight to the label text.
                            lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        .Close()
                    End Try
                End With

                Rst_Classificacao = Nothing
            Else
                lbl_Classificacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other lookup buttons, frm_Nome gets the suffix _Classificacao here, and the
    ''' generic frm_PesqPadrao form is opened with the classification form's name. frm_Nome is
    ''' assigned before Centra_Pesquisa runs.
    ''' </summary>
    Private Sub btn_Classificacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Classificacao.Click
        Try
            frm_Nome = Name & "_Classificacao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", Modulo.TipoAlerta.Informacao)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, Modulo.TipoAlerta.Informacao)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The typed character is turned into its numeric code, passed through NumerosP, and the
        ' returned code replaces the character the box receives.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' Pressing the key whose code equals Cd_Campo_Pesq opens the same lookup as clicking
            ' the button; the KeyEventArgs is passed on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_SubGrupo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the classification check. The query also requires X_ATIVO = 1, so
    ''' an inactive sub-group is reported as not found and keeps focus in the box.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Dim Rst_SubGrupo As New ADODB.RecordsetClass
                With Rst_SubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim StrSQL As String

                    StrSQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO" & _
                             " FROM DBO.TBL_MATERIAIS_SUBGRUPO" & _
                             " WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & _
                             " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_SubGrupo, StrSQL)
                    StrSQL = ""

                    ' There is no Finally here, so if reading DS_SUBGRUPO throws, Close is skipped
                    ' and control jumps to the Catch below.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_SubGrupo = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_SubGrupo.Click
        Try
            ' frm_Nome is set to this form's plain name before the sub-group lookup form is
            ' opened.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", Modulo.TipoAlerta.Informacao)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, Modulo.TipoAlerta.Informacao)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Grupo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the sub-group check, against TBL_MATERIAIS_GRUPO; X_ATIVO = 1 is required, so
    ''' an inactive group is rejected like a missing one.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim Rst_Grupo As New ADODB.RecordsetClass
                With Rst_Grupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim StrSQL As String

                    StrSQL = "SELECT CD_GRUPO, DS_GRUPO" & _
                             " FROM DBO.TBL_MATERIAIS_GRUPO" & _
                             " WHERE CD_GRUPO = " & txt_Grupo.Text & _
                             " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Grupo, StrSQL)
                    StrSQL = ""

                    ' As with the sub-group, the recordset is closed only on the normal path.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Grupo = Nothing
            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome is set before the group lookup opens, in the same order as the other lookup
            ' buttons.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", Modulo.TipoAlerta.Informacao)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, Modulo.TipoAlerta.Informacao)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The product code is looked up in SEL_MATERIAIS with no X_ATIVO condition, so any row with
    ''' that CD_MATERIAL is accepted.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim Rst_Produto As New ADODB.RecordsetClass
                With Rst_Produto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim StrSQL As String

                    ' As in the other lookups, the numeric text is concatenated unquoted, so 345
                    ' becomes WHERE CD_MATERIAL = 345.
                    StrSQL = "SELECT DS_MATERIAL" & _
                             " FROM DBO.SEL_MATERIAIS" & _
                             " WHERE CD_MATERIAL = " & txt_Produto.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Produto, StrSQL)
                    StrSQL = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst_Produto = Nothing
            Else
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Name
            ' Opens frm_PesqMateriais after frm_Nome has been set to this form's name.
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns early on an empty grid. It then flags every one of the user's temporary rows for
    ''' update and rewrites each grid row's barcode through EAN13 with one prepared command. Finally
    ''' it reloads the grid.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' All of the user's rows are flagged in one statement before the per-row loop, so a
            ' row whose barcode update fails still keeps X_ATUALIZAR = 1.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_MANUTENCAO SET X_ATUALIZAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim Cmd_CodBarra As New ADODB.Command
            With Cmd_CodBarra
                .ActiveConnection = ConexaoBd.CnBanco
                ' The user code is concatenated, while the barcode and material are bound to the
                ' two ? placeholders. ADO fills those in the order the parameters are appended, so
                ' DS_CODBARRA must be appended before CD_MATERIAL.
                .CommandText = "UPDATE DBO.TMP_MATERIAIS_MANUTENCAO SET DS_CODBARRA = ? WHERE CD_MATERIAL = ? AND CD_USUARIO  = " & Codigo_Usuario
                ' Both parameters are declared once as wide strings of up to 4000 characters; only
                ' their values change inside the loop.
                .Parameters.Append(.CreateParameter("DS_CODBARRA", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 4000))
                .Parameters.Append(.CreateParameter("CD_MATERIAL", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 4000))
            End With

            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                ' A failing row is skipped and the loop continues with the next one. Its error is
                ' reported.
                Try
                    ' Convert.ToString turns a DBNull EAN13 result into an empty string rather
                    ' than throwing, so the barcode column is set to an empty value in that case.
                    Cmd_CodBarra.Parameters(0).Value = Convert.ToString(EAN13(dgv_Pesquisa.Rows(i).Cells("CD_CODBARRA").Value))
                    ' CD_MATERIAL is sent as text to match the adVarWChar parameter type, and the
                    ' database converts it for the comparison.
                    Cmd_CodBarra.Parameters(1).Value = Convert.ToString(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value)
                    Cmd_CodBarra.Execute()
                Catch ex As Exception
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
                End Try
            Next

            Cmd_CodBarra = Nothing

            ' The grid is reloaded from the table so it shows the new flags and barcodes rather
            ' than the values it held before the update.
            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears X_ATUALIZAR on all of the user's rows in one statement and reloads the grid. Barcodes
    ''' are left unchanged, and an empty grid returns without touching the table.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_MANUTENCAO SET X_ATUALIZAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)
            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every temporary row belonging to Codigo_Usuario. Unlike the select buttons it runs
    ''' even when the grid is empty. It then calls Type_Cast on this form and reloads the grid,
    ''' which will now show no rows for this user.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute(("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario))
            Type_Cast(Me)

            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This box uses the Atencao mode, 0, while the code lookup boxes use Informacao, 1.
    ''' </summary>
    Private Sub txt_Para_GotFocus(sender As Object, e As EventArgs) Handles txt_Para.GotFocus
        ComFocus(Me, txt_Para, "Dados para Atualizar Campo do Produto.", Modulo.TipoAlerta.Atencao)
    End Sub
End Class
