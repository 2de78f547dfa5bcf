' Drives the lookup fields of the NF-e entry import form: the tax grid, lot, ledger account,
' accounting history, warehouse and the SPED observation box. Most of these text boxes follow the
' same cycle: a hint on focus, a keystroke filter, a search form opened by the search key or a
' button, and a database lookup on Validating that fills the matching description label or marks
' an error. Before opening a search form, each button writes a caller tag into the shared
' Variaveis.frm_Nome. Every caught exception goes to Procedures.Trata_Erros with the handler's
' name appended.
Imports System.Reflection
Imports System.ComponentModel

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the CME search by first tagging the caller as this form's name plus "_CME_DUF" and
    ''' then passing frm_PesqCME and "frm_CME" to Procedures.Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click
        Try
            ' The tag must be written before the search form opens, because it is the only value
            ' this handler leaves for that form to tell who called it.
            Variaveis.frm_Nome = Me.Name & "_CME_DUF"

            Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            ' Trata_Erros gets the message plus the current method's name, so the report names the
            ' handler that failed without any hard-coded text.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The hint text and the trailing number are passed unchanged to Procedures.ComFocus, and
    ''' LostFocus undoes this through Procedures.SemFocus.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.GotFocus
        Procedures.ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)
    End Sub

    Private Sub txt_Grade_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.LostFocus
        Procedures.SemFocus(Me, txt_Grade_Tributaria, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key whose code equals Variaveis.Cd_Campo_Pesq runs the same code as clicking
    ''' the search button, with the KeyEventArgs passed on as plain EventArgs.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Grade_Tributaria_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        ' The typed character is swapped for the character whose code Funcoes.Numeros returns for
        ' the original code, so that function alone decides what this box accepts.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The tax grid is optional: empty text clears the error icon and the label and does not
    ''' cancel. A known numeric code loads DS_GRADE into the label. An unknown numeric code shows an
    ''' error and keeps focus here.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grade_Tributaria.Validating

        Try

            ' Passing an empty message to Provider_Erro clears any error icon left by an earlier
            ' failed lookup.
            If txt_Grade_Tributaria.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                lbl_Grade_Tributaria.Text = ""
                Exit Sub
            End If

            ' When the text equals Variaveis.txt_DescCampo, the handler returns at once: no query
            ' runs and the label and error icon stay as they were.
            If txt_Grade_Tributaria.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' A code such as "12a" fails IsNumeric, so the Else branch clears the label and the
            ' icon and never queries the database.
            If IsNumeric(txt_Grade_Tributaria.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                ' DoEvents lets the status bar repaint the "Aguarde..." text before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Cmd As String
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed for RecordCount below to give the real row
                    ' count; ADO can report -1 on a server-side forward-only cursor.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The typed code is put into the WHERE clause as is, so it has to have passed the
                ' IsNumeric check above first.
                Cmd = "SELECT DS_GRADE FROM DBO.TBL_GRADE_TRIBUTARIA WHERE CD_GRADE = " & txt_Grade_Tributaria.Text

                ' Procedures.Abrir_RecordSet opens the prepared recordset with this SQL, and also
                ' gets the method and form names.
                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Cmd)
                Cmd = String.Empty

                Try
                    ' A count of zero means the code does not exist; any other count shows the
                    ' first row's description.
                    If Rst_Pesquisa.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel stops Validating from completing, so focus stays in the
                        ' text box until a valid code is typed.
                        e.Cancel = True
                    Else
                        ' A NULL description makes this assignment throw. The Catch then reports it,
                        ' after the Finally below has closed the recordset.
                        lbl_Grade_Tributaria.Text = Rst_Pesquisa.Fields("DS_GRADE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    ' The State check means Close only runs on a recordset that is still open, and
                    ' Finally runs it on both the found and not-found paths.
                    If Rst_Pesquisa.State <> ADODB.ObjectStateEnum.adStateClosed Then Rst_Pesquisa.Close()
                End Try
                Rst_Pesquisa = Nothing
            Else
                lbl_Grade_Tributaria.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic search form frm_PesqPadrao with "frm_Grade_Tributaria" as its second
    ''' argument, after tagging the caller with the "_Grade_Tributaria" suffix.
    ''' </summary>
    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Grade_Tributaria"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        Procedures.ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    ''' <summary>
    ''' Shares the search-key rule of the other boxes but opens the lot stock query instead of a
    ''' generic search.
    ''' </summary>
    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        Procedures.SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, there is no empty-text check here: "" fails IsNumeric, so an empty
    ''' lot simply clears the label and the error icon and the field stays optional.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try

            If txt_Lote.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Lote.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Cmd As String
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The lot is looked up by CD_LOTE alone, with no company or branch filter, unlike
                ' the ledger account and warehouse lookups.
                Cmd = "SELECT DS_LOTE FROM DBO.TBL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Cmd)
                Cmd = String.Empty

                Try
                    If Rst_Pesquisa.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown lot code cancels validation and keeps focus, the same as the
                        ' tax grid.
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = Rst_Pesquisa.Fields("DS_LOTE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Rst_Pesquisa.State <> ADODB.ObjectStateEnum.adStateClosed Then Rst_Pesquisa.Close()
                End Try
                Rst_Pesquisa = Nothing
            Else
                lbl_Lote.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Tags the caller with the bare form name, with no suffix, and opens
    ''' frm_Consulta_Estoque_Lotes through the non-maximizing variant of Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.GotFocus
        Procedures.ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil para Crédito.", 1)
    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.LostFocus
        Procedures.SemFocus(Me, txt_Conta_Contabil, 1)
    End Sub

    Private Sub txt_Conta_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty text shows the "Obrigatório" message, but e.Cancel stays False on that path, so focus
    ''' can still leave the box. Only a numeric code that is not found cancels.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil.Validating

        Try

            If txt_Conta_Contabil.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Código da Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Contabil.Text = ""
                Exit Sub
            End If

            If txt_Conta_Contabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Contabil.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Cmd As String
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only rows of the current company (Variaveis.Codigo_Empresa) with X_TIPO = 0 and
                ' X_ATIVO = 1 count. A code that exists but is inactive or of another type gives
                ' zero rows and is reported as not found.
                Cmd = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " &
                    txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)"
                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Cmd)
                Cmd = String.Empty

                Try
                    If Rst_Pesquisa.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row returned is shown, so the query is expected to match
                        ' at most one account for this company.
                        lbl_Conta_Contabil.Text = Rst_Pesquisa.Fields("DS_CONTA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Rst_Pesquisa.State <> ADODB.ObjectStateEnum.adStateClosed Then Rst_Pesquisa.Close()
                End Try
                Rst_Pesquisa = Nothing
            Else
                lbl_Conta_Contabil.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search with an empty second argument. The caller tag is the bare
    ''' form name, as in the lot button.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Procedures.ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Procedures.SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same rules as the ledger account: empty text shows a required-field icon without
    ''' cancelling, and a numeric code not found cancels.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try

            If txt_Historico.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Historico.Text = ""
                Exit Sub
            End If

            If txt_Historico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Cmd As String
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only active history entries (X_ATIVO = 1) are found. An inactive code gives zero
                ' rows and the not-found message.
                Cmd = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Cmd)
                Cmd = String.Empty

                Try
                    If Rst_Pesquisa.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = Rst_Pesquisa.Fields("DS_HISTORICO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Rst_Pesquisa.State <> ADODB.ObjectStateEnum.adStateClosed Then Rst_Pesquisa.Close()
                End Try
                Rst_Pesquisa = Nothing
            Else
                lbl_Historico.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic search form frm_PesqPadrao with "frm_Contabil_Historicos" as its second
    ''' argument, after tagging the caller with the "_Historicos" suffix.
    ''' </summary>
    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Historicos"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        Procedures.ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        Procedures.SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' A warehouse code is valid only for the current company and branch, so the same number can be
    ''' found under one Codigo_Filial and rejected under another.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try

            ' As with the account and history boxes, the required-field icon is shown here without
            ' setting e.Cancel.
            If txt_Almoxarifado.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If

            If txt_Almoxarifado.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Almoxarifado.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Cmd As String = ""
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Example: code 3 with company 1 and branch 2 builds "... WHERE CD_ALMOXARIFADO =
                ' 3 AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2)".
                Cmd = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & _
                txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Cmd)
                Cmd = String.Empty

                Try
                    If Rst_Pesquisa.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Almoxarifado.Text = Rst_Pesquisa.Fields("DS_ALMOXARIFADO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Rst_Pesquisa.State <> ADODB.ObjectStateEnum.adStateClosed Then Rst_Pesquisa.Close()
                End Try
                Rst_Pesquisa = Nothing
            Else
                lbl_Almoxarifado.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Tags the caller with the "_Almoxarifado" suffix and opens the three-column generic search
    ''' with an empty second argument.
    ''' </summary>
    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Almoxarifado"
            Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the similar-products linking form only when the product grid has at least one row;
    ''' with an empty grid the click does nothing.
    ''' </summary>
    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click
        If dgv_Produtos.RowCount > 0 Then
            Procedures.Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "", False, False)
            ' The item grid is reloaded right after the linking form call, so any links made there
            ' appear in dgv_Produtos.
            Carrega_Grid_Itens()
        End If
    End Sub

    ''' <summary>
    ''' The observation box gets the same focus hint and SemFocus pairing as the code boxes, with 1
    ''' as ComFocus's last argument.
    ''' </summary>
    Private Sub txt_ObsSped_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.GotFocus
        Procedures.ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.LostFocus
        Procedures.SemFocus(Me, txt_OBSSped, 1)
    End Sub

    ''' <summary>
    ''' Keystrokes here go through the same Funcoes.Numeros swap as the numeric code boxes.
    ''' </summary>
    Private Sub txt_ObsSped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the observation search by calling btn_ObsSped_Click directly, just as
    ''' the other boxes do with their buttons.
    ''' </summary>
    Private Sub txt_ObsSped_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_ObsSped_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
