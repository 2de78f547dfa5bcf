' Event handlers for the contract invoice form's header fields and contract grid. Series,
' salesperson and CME codes are checked against the database on Validating: on a match the
' description goes into the paired label, and an unknown code sets e.Cancel so focus stays in the
' box. Search buttons, and the Cd_Campo_Pesq key in some boxes, set the shared frm_Nome and then
' open a search form through Centra_Pesquisa. The grid recomputes a row total after each edit,
' limits keys in column 12, and on double-click opens the fixed or variable value form for the
' current row.
Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty box and a non-numeric code both get the "obligatory" error and a cleared label, but
    ''' e.Cancel stays false, so focus can still leave. Only a numeric code that matches no active
    ''' series for the current branch and company keeps focus here.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If Me.txt_SerieNF.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_SerieNF.Text = ""
            ElseIf Me.txt_SerieNF.Text <> txt_DescCampo Then
                If IsNumeric(Me.txt_SerieNF.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                    ' DoEvents lets the status bar repaint with the wait message before the query
                    ' blocks the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_SerieNF As New ADODB.Recordset, Sql As String
                    With Rst_SerieNF
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO report a real RecordCount, which the
                        ' zero-row test below depends on; server-side cursors can report -1.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_SERIE " &
                              "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                              "WHERE CD_SERIE = " & Me.txt_SerieNF.Text & " " &
                              "AND CD_FILIAL = " & Codigo_Filial & " " &
                              "AND CD_EMPRESA = " & Codigo_Empresa & " AND " &
                              "X_ATIVO = 1"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_SerieNF, Sql)
                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling the validation keeps focus in the box until the code is
                            ' corrected or cleared.
                            e.Cancel = True
                        Else
                            Me.lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                            ' The same call with an empty message runs once the code is found.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst_SerieNF = Nothing
                    End With
                Else
                    Me.lbl_SerieNF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            ' Any exception, including a failed query, is passed to Trata_Erros with the handler's
            ' name, so the event never throws back into WinForms.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(sender As Object, e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            ' frm_Nome is shared state and is set before Centra_Pesquisa opens
            ' frm_PesqFilial_Serie_NF, so it already holds this form's name when that form
            ' appears.
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, Me.txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, Me.txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' The typed character's code is passed through Numeros, and the character that comes back
        ' replaces the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty text sets the error without cancelling. Any other non-blank text goes to Format_Data,
    ''' and only a False result keeps focus. Text made only of spaces matches neither branch, so it
    ''' leaves with no error set.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If Me.txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtCompetencia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtCompetencia.GotFocus
        Call ComFocus(Me, Me.txt_DtCompetencia, "Mês/Ano de Competência.", 0)
    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtCompetencia.LostFocus
        Call SemFocus(Me, Me.txt_DtCompetencia, 1)
    End Sub

    Private Sub txt_DtCompetencia_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtCompetencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            ' Slashes are removed first, so "05/2025" and "052025" are handled the same way, and a
            ' value already formatted by an earlier pass is rebuilt the same way.
            txt_DtCompetencia.Text = txt_DtCompetencia.Text.Replace("/", "")

            ' Blank text sets no error at all, so this field is not required here.
            If Not Trim(txt_DtCompetencia.Text) = "" Then
                ' Only the first two digits are checked as the month, so "13..." and "00..." are
                ' rejected. A non-digit there makes CDbl throw, which the Catch reports. Exit
                ' Sub keeps the slash-free text and leaves e.Cancel false, so focus can still
                ' leave.
                If txt_DtCompetencia.Text.Length >= 2 AndAlso (CDbl(txt_DtCompetencia.Text.Substring(0, 2)) > 12 OrElse CDbl(txt_DtCompetencia.Text.Substring(0, 2)) < 1) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Mês inválido", ErrorIconAlignment.MiddleLeft)

                    Exit Sub
                End If

                ' Four digits read as MMYY with the century fixed at 20: "0525" becomes "05/2025".
                ' Six digits read as MMYYYY: "052025" becomes "05/2025". Any other length, such as
                ' "5" (which also skips the month check) or "05202", only shows "Formato inválido"
                ' and does not cancel.
                If txt_DtCompetencia.Text.Length = 4 Then
                    txt_DtCompetencia.Text = $"{txt_DtCompetencia.Text.Substring(0, 2)}/20{txt_DtCompetencia.Text.Substring(2, 2)}"
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 6 Then
                    txt_DtCompetencia.Text = $"{txt_DtCompetencia.Text.Substring(0, 2)}/{txt_DtCompetencia.Text.Substring(2, 4)}"
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
     End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, Me.txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, Me.txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key runs the same handler as the search button, so the key and the button
    ''' open the same search.
    ''' </summary>
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the series check: blank or non-numeric input clears the label
    ''' without cancelling, an unknown code cancels, and a match fills lbl_Vendedor.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If Me.txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Vendedor.Text = ""
            ElseIf Me.txt_Vendedor.Text <> txt_DescCampo Then
                If IsNumeric(Me.txt_Vendedor.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_Campo As New ADODB.Recordset, Sql As String
                    With Rst_Campo
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' The result of Get_Filtro_Entidade_Filial is joined straight after
                        ' "X_VENDEDOR = 1" with no space, so any text it returns must begin with
                        ' its own separator. The query only matches entities flagged as
                        ' salespeople.
                        Sql = "SELECT DS_ENTIDADE " &
                              "FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text & " " &
                              "AND X_VENDEDOR = 1" &
                              Get_Filtro_Entidade_Filial(Me)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Campo, Sql)
                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Me.lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst_Campo = Nothing
                    End With
                Else
                    Me.lbl_Vendedor.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix gives frm_Nome a value different from the plain form name
            ' used by the other search buttons, while frm_PesqEntidades is retitled for this
            ' search.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, Me.txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, Me.txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses Trim, so a box holding only spaces gets the required-field error here. The other
    ''' lookups treat such text as non-numeric and show the same message that way.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If Trim(Me.txt_CME.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_CME.Text = ""
            ElseIf Me.txt_CME.Text <> txt_DescCampo Then
                If IsNumeric(Me.txt_CME.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_CMC As New ADODB.Recordset, Sql As String
                    With Rst_CMC
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' The SQL depends on the session. A nonzero Codigo_Usuario with
                        ' Usa_Controle_Natureza_Estoque = 0 gets a plain TBL_CME lookup. Otherwise
                        ' it gets a join against the group access table when Cod_Grupo_Usuario is
                        ' numeric, or against the per-user access table when it is not. Every
                        ' query returns DS_CME, which the match branch reads.
                        If Codigo_Usuario <> 0 Then
                            If Usa_Controle_Natureza_Estoque = 0 Then
                                Sql = "SELECT DS_CME " & _
                                      "FROM DBO.TBL_CME " & _
                                      "WHERE CD_CME = " & Me.txt_CME.Text & " " & _
                                      "AND (X_ATIVO  = 1) " & _
                                      "AND (CD_TRANSACAO = 2) " & _
                                      "AND (X_FATURAMENTO = 1) " & _
                                      "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                ' When access control is on, a code is found only if the group or
                                ' the user has a row for it in the matching access table. The
                                ' joined queries do not filter on X_ATIVO.
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                          "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                          "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") " & _
                                          "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & Me.txt_CME.Text & ") " & _
                                          "AND (dbo.TBL_CME.CD_TRANSACAO = 2) " & _
                                          "AND (X_FATURAMENTO = 1) " & _
                                          "AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                                Else
                                    Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                          "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                          "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") " & _
                                          "AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & Me.txt_CME.Text & ") " & _
                                          "AND (dbo.TBL_CME.CD_TRANSACAO = 2) " & _
                                          "AND (X_FATURAMENTO = 1) " & _
                                          "AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                                End If
                            End If
                        Else
                            ' With Codigo_Usuario = 0, only the transaction and company filters
                            ' apply. An inactive CME, or one without X_FATURAMENTO = 1, is still
                            ' accepted in that case.
                            Sql = "SELECT DS_CME " & _
                                  "FROM DBO.TBL_CME " & _
                                  "WHERE CD_CME = " & Me.txt_CME.Text & " " & _
                                  "AND (CD_TRANSACAO = 2) " & _
                                  "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_CMC, Sql)
                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Me.lbl_CME.Text = .Fields("DS_CME").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst_CMC = Nothing
                    End With
                Else
                    Me.lbl_CME.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(sender As Object, e As System.EventArgs) Handles btn_CME.Click
        Try
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Contratos_Click(sender As Object, e As System.EventArgs) Handles dgv_Contratos.Click
        Try
            If dgv_Contratos.RowCount > 0 Then
                ' Compares the current row's DS_FANTASIA with a fixed marker text. A match only
                ' shows a warning; the selected row is not changed here.
                If dgv_Contratos.CurrentRow.Cells("DS_FANTASIA").Value = "CLIENTE BLOQUEADO [INATIVO]" Then
                    MsgBox("Cliente Inativo!" & vbNewLine & "Impossível Selecionar Clinnte para Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Contratos_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Contratos.CellEndEdit
        ' Works on CurrentRow, which is the row just edited. A blank or non-numeric cell counts as
        ' 0, so the total becomes 0 rather than raising an error. Example: a quantity of 3 and a
        ' unit value of 12.5 give VL_TOTAL 37.5.
        Dim Qtd As String = Convert.ToString(dgv_Contratos.CurrentRow.Cells("NR_QUANTIDADE").Value)
        Dim UND As String = Convert.ToString(dgv_Contratos.CurrentRow.Cells("VL_UNITARIO").Value)
        If Not IsNumeric(Qtd) Then
            Qtd = 0
        End If
        If Not IsNumeric(UND) Then
            UND = 0
        End If
        dgv_Contratos.CurrentRow.Cells("VL_TOTAL").Value = CDbl(Qtd) * CDbl(UND)
    End Sub

    Private Sub dgv_Contratos_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Contratos.EditingControlShowing
        ' The grid can reuse one editing control for several cells, so the handler is always
        ' detached first. Without that, each edit would attach Grid_Numeros_Decimal again, and a
        ' column other than 12 would keep its key filter. Removing a handler that is not attached
        ' does nothing.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        ' Only the cell in column 12, by position rather than by name, gets the
        ' Grid_Numeros_Decimal key handler.
        If CType(sender, System.Windows.Forms.DataGridView).CurrentCell.ColumnIndex = 12 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If
    End Sub

    Private Sub dgv_Contratos_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Contratos.DoubleClick
        If dgv_Contratos.RowCount > 0 Then
            ' DS_ORIGEM "FIXO" opens the fixed-values form with the row's CD_VALOR_FIXO. Any other
            ' value, including an empty one, opens the variable-values form with
            ' CD_VALOR_VARIAVEL.
            If dgv_Contratos.CurrentRow.Cells("DS_ORIGEM").Value = "FIXO" Then
                ' frm_Nome and Codigo_Pesquisado are shared values, assigned before CentraMDIFilho
                ' so they already hold the row's data when the child form opens.
                frm_Nome = "CHAMOU_CADASTRO"
                Codigo_Pesquisado = dgv_Contratos.CurrentRow.Cells("CD_VALOR_FIXO").Value
                Call CentraMDIFilho(frm_Principal, frm_Contratos_Gestao_Valores_Fixos, 1)
            Else
                frm_Nome = "CHAMOU_CADASTRO"
                Codigo_Pesquisado = dgv_Contratos.CurrentRow.Cells("CD_VALOR_VARIAVEL").Value
                Call CentraMDIFilho(frm_Principal, frm_Contratos_Gestao_Valores_Variaveis, 1)
            End If
        End If

    End Sub

    Private Sub txt_Contrato_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Contrato.GotFocus
        Call ComFocus(Me, Me.txt_Contrato, "Código do Contrato.", 1)
    End Sub

    Private Sub txt_Contrato_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Contrato.LostFocus
        Call SemFocus(Me, Me.txt_Contrato, 1)
    End Sub

    Private Sub txt_Contrato_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contrato.KeyPress
        ' Each typed character is replaced by what Letras returns when given the character and
        ' False. The other code boxes on this form pass their keys through Numeros instead.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Contrato_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Contrato.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Contrato_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
