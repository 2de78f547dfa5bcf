' Partial form code for a screen that works on received cheques: it checks the codes typed into
' two bank-account boxes against the database, keeps a running total of the cheques ticked in the
' grid, finds the entry account of a cheque's latest movement and prints a mirror report. Both
' account boxes follow the same path: typing a numeric code and leaving the box runs a
' permission-scoped query that fills the matching label or blocks the exit, while any other text,
' or the search key or button, opens a search form instead. Before each Centra_Pesquisa call the
' handlers set the shared frm_Nome: the bare form name for the main account, with "_Entrada" for
' the entry account and with "_Historicos" for the history search. The queries use the shared
' CnBanco connection and the user, group, branch and company codes held outside this class.
Partial Public Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form

    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click

        Try

            ' The "_Historicos" suffix sets this request apart from the two account lookups, which
            ' set frm_Nome to the bare form name or to the name with "_Entrada".
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' GotFocus and LostFocus hand the box to ComFocus and SemFocus in turn, passing the hint
    ''' "Código da Conta Corrente." on entry; the entry account box below is wired the same way.
    ''' </summary>
    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus

        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus

        SemFocus(Me, txt_Conta_Corrente, 1)

    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button, so the
            ' lookup can be reached from the keyboard.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress

        ' Each typed character is replaced by what Letras returns for it with the flag True, and
        ' CChar keeps only the first character of that result.
        e.KeyChar = CChar(Letras(e.KeyChar, True))

    End Sub

    ''' <summary>
    ''' Validating ends in one of three ways: the label shows the account description and the error
    ''' icon clears, e.Cancel holds focus because no row matched, or a search form opens for text
    ''' that is not a number.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating

        Try

            ' An empty box shows the required-field icon but does not set e.Cancel, so focus can
            ' still leave the box.
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the box holds the same text as txt_DescCampo, every check is skipped and the
            ' label is left as it is.
            If txt_Conta_Corrente.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only text that passes IsNumeric is put into the SQL; anything else goes to the
            ' search form in the Else branch.
            If IsNumeric(txt_Conta_Corrente.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rs_Consulta As New ADODB.Recordset
                Dim Ds_Sql As String
                Dim Rs_Consulta_Cursor As ADODB.Recordset = Rs_Consulta

                Rs_Consulta_Cursor.ActiveConnection = CnBanco
                ' A client-side cursor is needed so that RecordCount below gives the real row
                ' count; an ADO server forward-only cursor reports -1, which would skip the "not
                ' found" branch.
                Rs_Consulta_Cursor.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The query is chosen in three ways: a logged-in user without account control sees
                ' any active account of this company; with control on, access comes through the
                ' group table when Cod_Grupo_Usuario is numeric, else through the per-user table.
                ' Example: user 5, control 1, group "3" filters on CD_GRUPO = 3; with a blank
                ' group it filters on CD_CODUSUARIO = 5.
                If Codigo_Usuario <> 0 Then

                    If Usa_Controle_Conta_Corrente = 0 Then

                        ' The account must belong to this branch or be shown to all branches, and
                        ' it must always belong to the current company, as the permission queries
                        ' below also require.
                        Ds_Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                 "WHERE (X_ATIVO = 1) AND " & _
                                 "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                 "(CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        ' Group rights win over per-user rights: the per-user table is only read
                        ' when the group code is not numeric.
                        If IsNumeric(Cod_Grupo_Usuario) Then

                            Ds_Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                     ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" & _
                                     ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB" & _
                                     ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                     "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & _
                                     "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                     "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND " & _
                                     "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                     "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " & _
                                     "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND " & _
                                     "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                        Else

                            Ds_Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                    ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" & _
                                    ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB" & _
                                    ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                    "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & _
                                     "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                    "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND " & _
                                    "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                    "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " & _
                                    "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND " & _
                                    "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                        End If


                    End If

                Else

                    ' With user code 0 the query is narrower: X_EXIBIR_TODAS_FILIAIS is ignored,
                    ' so only accounts of the current branch match.
                    Ds_Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                             "WHERE (X_ATIVO = 1) AND " & _
                             "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                             "(CD_FILIAL = " & Codigo_Filial & ") AND " & _
                             "(CD_EMPRESA = " & Codigo_Empresa & ")"

                End If

                ' Abrir_RecordSet runs Ds_Sql into Rs_Consulta; the method and form names go along
                ' with it for error context.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Consulta, Ds_Sql)
                Ds_Sql = ""

                If Rs_Consulta_Cursor.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until a code that the query accepts is
                    ' typed.
                    e.Cancel = True
                Else
                    ' With a match, the description is read from the first returned row.
                    lbl_Conta_Corrente.Text = Rs_Consulta_Cursor.Fields("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed and both references to it are dropped before the handler
                ' returns.
                Rs_Consulta_Cursor.Close()
                Rs_Consulta = Nothing
                Rs_Consulta_Cursor = Nothing

            Else

                ' Non-numeric text opens the account search with frm_Nome as the bare form name,
                ' which marks the main account box.
                If txt_Conta_Corrente.Text <> "" Then
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    ' This test runs after Centra_Pesquisa returns: a numeric code in the box by
                    ' then is kept, otherwise box, label and icon are all reset.
                    If IsNumeric(txt_Conta_Corrente.Text) = False Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click

        Try

            ' The bare form name in frm_Nome tags the main account box; the entry account button
            ' uses the "_Entrada" suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub dgv_Cheques_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Cheques.CellContentClick

        ' An empty grid has no cell to act on, so clicks are ignored.
        If dgv_Cheques.RowCount > 0 Then

            If dgv_Cheques.Columns(e.ColumnIndex).Name = "X_BAIXAR" Then

                ' CellContentClick fires before a checkbox edit is committed, so EndEdit is needed
                ' for Value to hold the new state; the dirty test skips clicks that did not toggle
                ' the box.
                If dgv_Cheques.IsCurrentCellDirty Then

                    dgv_Cheques.EndEdit()

                    Dim DataAdapter As New System.Data.OleDb.OleDbCommandBuilder()
                    Dim MudancasNoDataSet As DataTable = Ds_Cheques.Tables(0).GetChanges()

                    ' The selected total moves with each toggle: with 100,00 shown, ticking a
                    ' 250,00 cheque gives 350,00 and unticking it returns 100,00. The label text
                    ' has to parse as a number in the current culture.
                    If dgv_Cheques.Rows(e.RowIndex).Cells("X_BAIXAR").Value = True Then
                        lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + CDbl(dgv_Cheques.CurrentRow.Cells("VL_CHEQUE").Value)
                    Else
                        lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) - CDbl(dgv_Cheques.CurrentRow.Cells("VL_CHEQUE").Value)
                    End If

                    ' Formata_Campos runs after the total has changed.
                    Formata_Campos()

                End If

            End If

        End If

    End Sub

    Private Sub dgv_Cheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Cheques.Click

    End Sub

    Private Sub dgv_Cheques_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Cheques.DoubleClick

        Try

            ' Double-clicking a grid that has rows runs the same path as the Baixar button.
            If dgv_Cheques.RowCount > 0 Then
                btn_Baixar_Click(Me, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Entrada.GotFocus

        ComFocus(Me, txt_Conta_Corrente_Entrada, "Código da Conta Corrente.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Entrada.LostFocus

        SemFocus(Me, txt_Conta_Corrente_Entrada, 1)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Entrada.KeyPress

        e.KeyChar = CChar(Letras(e.KeyChar, True))

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Entrada.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Entrada_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the main account box, an empty entry box is allowed: it only clears the label, with
    ''' no icon and no cancel, while an unknown numeric code still blocks the exit.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Entrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Entrada.Validating

        Try

            If txt_Conta_Corrente_Entrada.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Corrente_Entrada.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim Rs_Consulta As New ADODB.Recordset
                Dim Ds_Sql As String
                Dim Rs_Consulta_Cursor As ADODB.Recordset = Rs_Consulta

                Rs_Consulta_Cursor.ActiveConnection = CnBanco
                Rs_Consulta_Cursor.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The same three-way query as the main account box is built, keyed on the entry
                ' box text instead.
                If Codigo_Usuario <> 0 Then

                    If Usa_Controle_Conta_Corrente = 0 Then

                        Ds_Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                 "WHERE (X_ATIVO = 1) AND " & _
                                 "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND " & _
                                 "(CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        If IsNumeric(Cod_Grupo_Usuario) Then

                            Ds_Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                     ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" & _
                                     ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB" & _
                                     ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                     "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & _
                                     "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                     "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND " & _
                                     "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND " & _
                                     "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " & _
                                     "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND " & _
                                     "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                        Else

                            Ds_Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                    ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" & _
                                    ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB" & _
                                    ", dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                    "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & _
                                     "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                    "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND " & _
                                    "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND " & _
                                    "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " & _
                                    "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND " & _
                                    "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                        End If


                    End If

                Else

                    Ds_Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                             "WHERE (X_ATIVO = 1) AND " & _
                             "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND " & _
                             "(CD_FILIAL = " & Codigo_Filial & ") AND " & _
                             "(CD_EMPRESA = " & Codigo_Empresa & ")"

                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Consulta, Ds_Sql)
                Ds_Sql = ""

                ' No matching row keeps focus in the entry box; a match shows the account
                ' description in its label.
                If Rs_Consulta_Cursor.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Nenhuma Conta com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente_Entrada.Text = Rs_Consulta_Cursor.Fields("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rs_Consulta_Cursor.Close()
                Rs_Consulta = Nothing
                Rs_Consulta_Cursor = Nothing

            Else

                If txt_Conta_Corrente_Entrada.Text <> "" Then
                    ' The "_Entrada" suffix on frm_Nome marks this search as coming from the entry
                    ' account box.
                    frm_Nome = Me.Name & "_Entrada"
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    If IsNumeric(txt_Conta_Corrente_Entrada.Text) = False Then
                        txt_Conta_Corrente_Entrada.Text = ""
                        lbl_Conta_Corrente_Entrada.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' Clearing the entry box only blanks its label, which is what makes this field
                    ' optional.
                    lbl_Conta_Corrente_Entrada.Text = ""
                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Entrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente_Entrada.Click

        Try

            ' Same suffix as in the Validating handler, so the button and the fallback search are
            ' tagged alike.
            frm_Nome = Me.Name & "_Entrada"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the entry account of the most recent movement for the given cheque entry, or 0 when
    ''' it has none.
    ''' </summary>
    Private Function Busca_Conta_Corrente_Movimentacao_Cheque(ByVal Cd_Lancamento As Long) As Long

        Try

            Dim Rs_Consulta As New ADODB.Recordset
            Dim Ds_Sql As String = ""
            Dim Nr_Conta_Corrente_Entrada As Long = 0
            Dim Rs_Consulta_Cursor As ADODB.Recordset = Rs_Consulta

            Rs_Consulta_Cursor.ActiveConnection = CnBanco
            Rs_Consulta_Cursor.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' TOP 1 with CD_ITEM DESC picks the highest item number: for items 1, 2, 3 with entry
            ' accounts 10, 10, 22 the result is 22.
            Ds_Sql = "SELECT TOP 1 CD_CONTA_CORRENTE_ENTRADA FROM TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO " & _
                     "WHERE CD_LANCAMENTO = " & Cd_Lancamento & " ORDER BY CD_ITEM DESC"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Consulta, Ds_Sql)
            Ds_Sql = ""

            ' With no movement rows the result is 0, the same value a valid lookup can never
            ' return only if no account uses code 0.
            If Rs_Consulta_Cursor.RecordCount > 0 Then

                Nr_Conta_Corrente_Entrada = Rs_Consulta_Cursor.Fields("CD_CONTA_CORRENTE_ENTRADA").Value

            Else

                Nr_Conta_Corrente_Entrada = 0

            End If

            Rs_Consulta_Cursor.Close()
            Rs_Consulta = Nothing
            Rs_Consulta_Cursor = Nothing

            Return Nr_Conta_Corrente_Entrada

        Catch ex As Exception

            ' After Trata_Erros the function reaches End Function with no Return, so it yields the
            ' Long default 0; a null account field lands here too, as converting DBNull to Long
            ' throws. Callers cannot tell an error from a cheque with no movements.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try


    End Function

    Private Sub btn_Imprimir_Espelho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Espelho.Click
        Espelho_Titulos()
    End Sub

    ''' <summary>
    ''' Prints the mirror report of the cheques staged for the current user.
    ''' </summary>
    Private Sub Espelho_Titulos()

        Try

            ' With an empty grid nothing is printed and the status bar is left unchanged.
            If dgv_Cheques.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'variaveis para modulo leitura cheque que é chamado pelo configformacaoimpr
            frm_Chamou = Me.Name

            ' The print settings form opens first, without maximizing, after frm_Chamou names this
            ' form as the caller.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter goes in the shared Ds_Formula_Relatorio and not in the call's arguments,
            ' so it is set before Centra_Relatorio runs; it limits the temporary table to rows
            ' whose CD_USUARIO equals the current user code.
            Ds_Formula_Relatorio = "{TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR.CD_USUARIO} = " & Codigo_Usuario

            ' The status returns to "Pronto." only on success; after an error the "Configurando
            ' Relatório." message stays on the status bar.
            Centra_Relatorio("rel_Cheque_Recebido_Espelho.lay", "CHEQUES RECEBIDOS.", "Relatório de Cheques Recebidos", Nothing, "", 0)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

End Class
