' Part of the boleto return-file form: it resolves the branch that owns a receivable title and
' validates the history, accounting account, current account and currency lookup boxes against the
' database through ADODB. Verifica_Filial_Baixa reads TBL_FINANCEIRO_TITULOS_ARECEBER by launch
' code or invoice code and falls back to the session branch Codigo_Filial. Each lookup box follows
' one sequence: GotFocus and LostFocus call ComFocus and SemFocus; the Cd_Campo_Pesq key runs the
' matching search button; Validating queries a numeric code, fills the description label and sets
' or clears the ErrorProvider message. Non-numeric text instead sets the shared frm_Nome and opens
' a search form through Centra_Pesquisa. All queries use the shared connection CnBanco, and the
' titles grid colours its rows while it is formatted.
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÕES"

#End Region

#Region "FUNÇÕES"
    ''' <summary>
    ''' Returns the CD_FILIAL of the matching receivable title as a string. nrTipo 0 matches
    ''' codigoPesquisar against CD_LANCAMENTO and 1 matches it against CD_NOTA_FATURAMENTO. Values
    ''' other than 0 or 1 leave sql empty before it reaches Abrir_RecordSet.
    ''' </summary>
    Public Function Verifica_Filial_Baixa(ByVal codigoPesquisar As Integer, ByVal nrTipo As Integer) As String
        ' Seeding the result with the session branch means the current branch is returned both
        ' when no title matches and when the Catch block handles an exception.
        Dim CodigoFilialBaixa As String = Codigo_Filial
        Try
            Dim sql As String = String.Empty
            Dim RsFilial As New ADODB.Recordset
            With RsFilial
                .ActiveConnection = CnBanco
                ' A client-side cursor gives RecordCount a real row count, which the test below
                ' depends on. A server-side forward-only cursor can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' In ADO a State of 1 means open, so the recordset is closed before it is reused.
                If .State = 1 Then .Close()
                Select Case nrTipo
                    Case 0 'Conta a Receber
                        sql = "SELECT * FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = " & codigoPesquisar
                    Case 1 'Nota Fiscal
                        sql = "SELECT * FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_FATURAMENTO = " & codigoPesquisar
                End Select
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsFilial, sql)
                sql = String.Empty
                ' If several titles match, for example two rows that share invoice 500 under
                ' nrTipo 1, only the branch of the first row returned is used.
                If .RecordCount > 0 Then
                    ' The field value is converted implicitly to the String return type.
                    CodigoFilialBaixa = .Fields("CD_FILIAL").Value
                Else
                    CodigoFilialBaixa = Codigo_Filial
                End If
                ' Closing happens only on the success path; the Catch block only reports the
                ' error.
                Fechar_Recordset(RsFilial)
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
        Return CodigoFilialBaixa
    End Function
#End Region

#Region "EVENTOS DE CONTROLES"
    Private Sub btn_Abrir_Click(sender As Object, e As EventArgs) Handles btn_Abrir.Click
        Abrir_Arquivo()
    End Sub

#Region "HISTÓRICO"
    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same history search as the button,
            ' so the keyboard and the mouse share one path.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Historico_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' The code is checked when the box is left. A numeric code is looked up directly, any other
    ''' non-empty text opens the history search, and empty text clears the description.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            ' When the text equals txt_DescCampo, the handler returns before any lookup or error
            ' change.
            If txt_Historico.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim rs As ADODB.Recordset
                rs = New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The text goes into the SQL as a numeric literal only after IsNumeric has
                    ' accepted it. Only active histories (X_ATIVO = 1) count as found.
                    sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO " & _
                          "WHERE CD_HISTORICO = " & txt_Historico.Text & _
                             " AND X_ATIVO = 1"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rs, sql)
                    sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box, so the user cannot leave while an
                        ' unknown code is shown.
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                If txt_Historico.Text <> "" Then
                    ' The "_Historicos" suffix tells callers of the shared frm_PesqPadrao apart;
                    ' the currency button uses "_Moeda" with the same form.
                    frm_Nome = Me.Name & "_Historicos"
                    Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
                    ' If the text is still non-numeric after Centra_Pesquisa returns, the box, the
                    ' label and the error are all cleared.
                    If Not IsNumeric(txt_Historico.Text) Then
                        txt_Historico.Text = ""
                        lbl_Historico.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty history is allowed: the label and the error are cleared and
                    ' validation is not cancelled.
                    lbl_Historico.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONTA-CONTÁBIL"
    Private Sub txt_Conta_CTB_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.GotFocus
        ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.LostFocus
        SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_CTB_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler filters keystrokes for txt_Conta_CTB.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Works like the history validation, but against the chart of accounts and with its own search
    ''' form.
    ''' </summary>
    Private Sub txt_Conta_CTB_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try
            If txt_Conta_CTB.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_CTB.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                System.Windows.Forms.Application.DoEvents()
                Dim rs As ADODB.Recordset
                rs = New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only rows with X_TIPO = 0 and X_ATIVO = 1 are accepted, so an existing
                    ' account with another type is reported as not found.
                    sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                          "WHERE (CD_CONTA = " & txt_Conta_CTB.Text & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rs, sql)
                    sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                If txt_Conta_CTB.Text <> "" Then
                    ' Here frm_Nome is the bare form name, with no suffix, because this search
                    ' goes to the dedicated frm_PesqContabil_Plano_Contas.
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
                    If Not IsNumeric(txt_Conta_CTB.Text) Then
                        txt_Conta_CTB.Text = ""
                        lbl_Conta_CTB.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Conta_CTB.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONTA-CORRENTE"
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Works like the other lookups, but the SQL depends on the session. Codigo_Usuario 0 uses the
    ''' branch-only query at the bottom. A non-zero user with Usa_Controle_Conta_Corrente = 0 uses
    ''' the first query, and any other setting goes through the per-group or per-user access tables.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            If txt_Conta_Corrente.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                System.Windows.Forms.Application.DoEvents()
                Dim rs As ADODB.Recordset
                rs = New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' An active account of Codigo_Empresa passes when it matches
                            ' Codigo_Filial or has X_EXIBIR_TODAS_FILIAIS = 1.
                            sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                   "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' A numeric group code selects the group access table. For example,
                            ' user 7 with Cod_Grupo_Usuario "3" is matched on CD_GRUPO = 3.
                            ' Without a numeric group, the user access table is matched on
                            ' CD_CODUSUARIO = Codigo_Usuario.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                ' Both access-controlled forms also require an active account of
                                ' the current branch and company. Unlike the first query, they
                                ' have no X_EXIBIR_TODAS_FILIAIS option.
                                sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                      "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                       "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                       "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " &
                                       "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                       "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        ' With Codigo_Usuario 0, only an active account of exactly Codigo_Filial
                        ' and Codigo_Empresa passes.
                        sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                              "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rs, sql)
                    sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Each of the query shapes above returns a DS_CONTA_CORRENTE column, so
                        ' this read works whichever query ran.
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                If txt_Conta_Corrente.Text <> "" Then
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Conta_Corrente.Text = ""
                    ' An empty account shows the required-field message, but e.Cancel is not set,
                    ' so focus can still leave the box.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "MOEDA"
    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' The character is passed through Numeros as its Int32 code, and the result is converted
        ' back to a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Unlike the other boxes, non-numeric currency text never opens a search. It takes the
            ' Else branch below.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()
                Dim rs As ADODB.Recordset
                rs = New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' SEL_FINANCEIRO_MOEDAS is not filtered by X_ATIVO, branch or company here, so
                    ' any listed code is accepted.
                    sql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rs, sql)
                    sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                ' Empty or non-numeric text clears the description and shows the required-field
                ' message without cancelling, so the user can still move on.
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix marks this caller of the shared frm_PesqPadrao, apart from the
            ' history lookup's "_Historicos".
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs for each cell as it is painted and colours the whole row through DefaultCellStyle.
    ''' Grouped boletos (X_BOLETO_AGRUPADO true) get MistyRose, and rows whose X_BAIXADO cell shows
    ''' "Sim" get Yellow.
    ''' </summary>
    Private Sub dgv_Titulos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Titulos.CellFormatting
        Try
            ' An empty grid returns at once, before any Rows(e.RowIndex) access.
            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If

            ' This check runs for every column, so the row is recoloured on each cell of a grouped
            ' row.
            If CBool(Me.dgv_Titulos.Rows(e.RowIndex).Cells("X_BOLETO_AGRUPADO").Value) = True Then
                Me.dgv_Titulos.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
            End If

            If dgv_Titulos.Columns(e.ColumnIndex).Name = "X_BAIXADO" Then
                ' For a row that is both grouped and settled, the X_BAIXADO call assigns MistyRose
                ' first and Yellow last. Neither branch ever restores a default colour.
                If e.Value = "Sim" Then
                    Me.dgv_Titulos.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Yellow
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

End Class
