' Checks the codes typed into the history, accounting account, checking account and currency
' fields of the DDA return file form, and opens the payable title behind a located grid row. Each
' field follows the same chain: GotFocus and LostFocus call ComFocus and SemFocus, KeyDown sends
' the Cd_Campo_Pesq key to the field's lookup button, KeyPress filters the typed character, and
' Validating runs a client-side ADODB query through Abrir_RecordSet. Validating then either shows
' the description in the matching label or shows an error and keeps the focus. The shared frm_Nome
' is set just before every Centra_Pesquisa or CentraMDIFilho call. Codigo_Pesquisado is set just
' before the payables form opens.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the query that pairs the current user's rows in TMP_FINANCEIRO_DDA_RETORNO with
    ''' entities. The match is on the favored party's CPF/CNPJ. Because of the inner join, a return
    ''' row whose number matches no entity is left out. A row whose number matches two entities
    ''' appears twice. Codigo_Usuario is placed into {0} by String.Format.
    ''' </summary>
    Private Function RetornarSQLBuscaLancamentoRetornoDDA()

        Return String.Format("SELECT TMPFDR.CD_LANCAMENTO AS CodigoLancamento, TMPFDR.NR_PARCELA AS NumeroParcela, TE.CD_ENTIDADE AS CodigoEntidade, TE.DS_ENTIDADE AS NomeEntidade, TMPFDR.CD_CONTA_CTB AS CodigoContaContabil, TMPFDR.CD_RETORNO AS CodigoRetorno, TMPFDR.NR_CPFCNPJ_FAVORECIDO as NumeroCpfcnpjFavorecido
	                    FROM TMP_FINANCEIRO_DDA_RETORNO as TMPFDR 
						INNER JOIN TBL_ENTIDADES as TE on TE.NR_CPFCNPJ = TMPFDR.NR_CPFCNPJ_FAVORECIDO
                WHERE TMPFDR.CD_USUARIO = {0}", Codigo_Usuario)

    End Function
    ''' <summary>
    ''' The file handling itself is done by Abrir_Arquivo; the button only starts it.
    ''' </summary>
    Private Sub btn_Abrir_Click(sender As Object, e As EventArgs) Handles btn_Abrir.Click
        Abrir_Arquivo()
    End Sub

#Region "Histórico"

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' The search key starts the same lookup as the field's button. The KeyEventArgs is
            ' passed where the click handler expects EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' Whatever character Letras returns replaces the typed one, so Letras decides which keys
        ' reach the box.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            Dim Rst_Geral As Recordset

            ' When the text equals txt_DescCampo, validation stops here and leaves the label and
            ' error icon as they were.
            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                ' DoEvents lets the status bar repaint with the "Aguarde" message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Rst_Geral = New Recordset

                Dim Sql As String
                With Rst_Geral
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the test
                    ' below depends on. A server-side forward-only cursor reports -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active histories (X_ATIVO = 1) with exactly this code are accepted. The
                    ' text is inserted as a number, so IsNumeric above must have passed.
                    Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO " _
                    & "WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst_Geral, Sql)
                    Sql = String.Empty

                    ' When no row is found, the error icon is shown and e.Cancel = True keeps the
                    ' focus in the box until a valid code is typed or the field is cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value

                        ' Passing an empty message removes any error icon left by an earlier
                        ' failed validation.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed before the reference is dropped, so its connection
                    ' use ends here rather than at garbage collection.
                    .Close()

                End With

                Rst_Geral = Nothing

            ElseIf txt_Historico.Text <> "" Then

                ' Non-numeric text opens the history lookup. If the text is still non-numeric once
                ' Centra_Pesquisa returns, the field, label and error are cleared, and validation
                ' passes.
                frm_Nome = Me.Name & "_Historicos"

                Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

                If Not IsNumeric(txt_Historico.Text) Then
                    txt_Historico.Text = ""
                    lbl_Historico.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

                End If
            Else

                ' Empty text clears the description and raises no error, so the history may be
                ' left blank. The checking account and currency fields instead show a
                ' required-field message.
                lbl_Historico.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            ' The "_Historicos" suffix on frm_Nome tells this call apart from the currency lookup,
            ' which opens the same frm_PesqPadrao with "_Moeda".
            frm_Nome = Me.Name & "_Historicos"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Conta Contábil"

    Private Sub txt_Conta_CTB_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.GotFocus
        ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.LostFocus
        SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_CTB_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is bound to txt_Conta_CTB.KeyPress and filters characters the
    ''' same way as the history field.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Conta_CTB_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try
            Dim Rst_Geral As Recordset

            If txt_Conta_CTB.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Rst_Geral = New Recordset

                Dim Sql As String
                With Rst_Geral
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only accounts with X_TIPO = 0 are accepted. A code that exists with another
                    ' X_TIPO fails with the same "Nenhum Registro" message as an unknown code.
                    Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " _
                    & "WHERE CD_CONTA = " & txt_Conta_CTB.Text & " AND X_TIPO = 0"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst_Geral, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            ElseIf txt_Conta_CTB.Text <> "" Then

                ' frm_Nome gets the bare form name with no suffix, because the account lookup has
                ' its own form, frm_PesqContabil_Plano_Contas.
                frm_Nome = Me.Name

                ' As with the history field, non-numeric text still present after the lookup
                ' returns is wiped so that validation passes.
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

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Conta Corrente"

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            Dim Rst_Geral As Recordset

            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                Rst_Geral = New Recordset

                Dim Sql As String
                With Rst_Geral
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Codigo_Usuario = 0 takes the last branch. There, an account passes only if
                    ' it is active and belongs to the current branch and company; the all-branches
                    ' flag is not checked.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then

                            ' An account passes when it belongs to the current company and to the
                            ' current branch, or has X_EXIBIR_TODAS_FILIAIS = 1. For example, with
                            ' Codigo_Filial = 1, an active account of branch 2 with the flag set
                            ' is accepted.
                            Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' With account access control on, a numeric Cod_Grupo_Usuario checks
                            ' the group's access table; otherwise the user's own access table is
                            ' used, keyed by Codigo_Usuario. Both also require an active account
                            ' in the current branch and company. No all-branches exception applies
                            ' here.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                    ' Each of the query variants returns DS_CONTA_CORRENTE, so the label
                    ' assignment below works whichever one was built.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst_Geral, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' An account that exists but fails the access or branch rules is rejected
                        ' exactly like an unknown code.
                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            ElseIf txt_Conta_Corrente.Text <> "" Then

                frm_Nome = Me.Name
                ' The checking account lookup uses its own search form. The second argument names
                ' the form it relates to.
                Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                If Not IsNumeric(txt_Conta_Corrente.Text) Then
                    txt_Conta_Corrente.Text = ""
                    lbl_Conta_Corrente.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                End If
            Else

                ' Empty text shows the required-field message but does not set e.Cancel, so the
                ' focus can still leave the box with the field blank.
                lbl_Conta_Corrente.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' The character is turned into its code, passed through Numeros, and the result is turned
        ' back into a character. The box therefore receives whatever Numeros returns for each key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            Dim Rst_Moeda As Recordset

            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            ' The currency field has no lookup branch for text. Any non-numeric value, including
            ' empty text, falls through to the required-field message without e.Cancel, and the
            ' typed text is left in place.
            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Rst_Moeda = New Recordset

                Dim Sql As String
                With Rst_Moeda
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the other fields, the currency query has no active flag or company
                    ' filter; any code in SEL_FINANCEIRO_MOEDAS is accepted.
                    Sql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst_Moeda, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_Moeda = Nothing

            Else

                lbl_Moeda.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix lets the shared frm_PesqPadrao tell this call apart from the
            ' history lookup.
            frm_Nome = Me.Name & "_Moeda"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region


    Private Sub dgv_Titulos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Titulos.CellFormatting
        Try
            Dim lin As Integer

            lin = dgv_Titulos.RowCount

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the payables form for the current grid row, but only when its X_LOCALIZADO cell is
    ''' "SIM". Other rows show a warning and reset frm_Nome.
    ''' </summary>
    Private Sub dgv_Titulos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Titulos.DoubleClick

        If dgv_Titulos.RowCount > 0 Then
            If dgv_Titulos.CurrentRow.Cells("X_LOCALIZADO").Value = "SIM" Then

                ' The entry code comes from the row's CD_LANCAMENTO. A zero means the row carries
                ' no entry code.
                Codigo_Pesquisado = CLng(dgv_Titulos.CurrentRow.Cells("CD_LANCAMENTO").Value)


                ' With no entry code, the code is fetched through the row's NR_NOSSO_NUMERO. For
                ' example, CD_LANCAMENTO 0 and NR_NOSSO_NUMERO 12345 produce a lookup of
                ' CD_LANCAMENTO in TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS with "NR_NOSSO_NUMERO =
                ' 12345". A non-numeric or zero number leaves Codigo_Pesquisado at 0.
                If Codigo_Pesquisado = 0 Then
                    If IsNumeric(dgv_Titulos.CurrentRow.Cells("NR_NOSSO_NUMERO").Value) Then
                        If dgv_Titulos.CurrentRow.Cells("NR_NOSSO_NUMERO").Value > 0 Then
                            Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "NR_NOSSO_NUMERO = " & dgv_Titulos.CurrentRow.Cells("NR_NOSSO_NUMERO").Value, "", "")
                        End If
                    End If

                End If

                ' frm_Nome and Codigo_Pesquisado are both set before CentraMDIFilho runs, so the
                ' values are already in place while frm_Financeiro_Titulos_APagar opens.
                frm_Nome = "CHAMOU_CADASTRO"

                CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 0)

                ' After the form is opened, the binding source moves to the next title, so the
                ' grid's current row advances past the one just opened. On the last row the
                ' position stays where it is.
                Bs_Titulos.MoveNext()

            Else
                MsgBox("O Título não foi Localizado.", vbExclamation,
                                       My.Application.Info.Title)

                ' Clearing frm_Nome means a rejected double-click leaves no "CHAMOU_CADASTRO"
                ' marker behind.
                frm_Nome = ""
            End If
        End If

    End Sub

End Class
