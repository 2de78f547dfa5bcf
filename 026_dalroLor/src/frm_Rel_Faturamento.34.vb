' Event handlers for a filtering form: they check the codes and dates typed into its text boxes
' and switch its filter panels on or off. The promotion, classification, state and contract boxes
' filter each keystroke and open a search form from a button or a set key. On Validating they look
' up the code through the shared CnBanco connection and fill the matching label. A code with no
' match gets an error on frm_Principal.ErrorProvider and focus is held. The two guarantee dates
' stay paired, and two combo handlers show or hide panels based on cmb_Relatorio and cmb_Layout.
Imports dalroLor.Enumeradores
Imports System.ComponentModel
Imports System.Runtime
Imports nMivorio.Utilitarios

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the contact search. Each search button in this form follows the same order: store a
    ''' key in the shared Variaveis.frm_Nome, then call Centra_Pesquisa with the search form and a
    ''' name string. The key is written first, so it already holds the new value while
    ''' Centra_Pesquisa runs.
    ''' </summary>
    Private Sub btn_Contato_Click(sender As Object, e As System.EventArgs) Handles btn_Contato.Click

        Try

            ' Mid keeps at most the first 19 characters of the form's Name and then adds the
            ' suffix. A longer Name is cut at 19 characters before "_Contatos" is added.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 19) & "_Contatos"

            Centra_Pesquisa(frm_Pesq_Contatos, "frm_Contatos", False, False)

        Catch ex As Exception
            ' Every handler reports errors this way: the exception message, a line with the
            ' failing method's name from reflection, and the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ' PROMOÇÃO

#Region "txt_Promocao"

    ''' <summary>
    ''' Each GotFocus here calls ComFocus with the box and a prompt text, and the matching LostFocus
    ''' calls SemFocus on the same box.
    ''' </summary>
    Private Sub txt_Promocao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Promocao.GotFocus
        ComFocus(Me, txt_Promocao, "Código da Promoção.", 1)
    End Sub

    Private Sub txt_Promocao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Promocao.LostFocus
        SemFocus(Me, txt_Promocao, 1)
    End Sub

    ''' <summary>
    ''' Numeros maps the typed character code to another code, and the result replaces the key. This
    ''' filters what can be typed into the promotion code.
    ''' </summary>
    Private Sub txt_Promocao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Promocao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A key equal to Variaveis.Cd_Campo_Pesq opens the search by calling the button's click
    ''' handler directly. The KeyEventArgs is passed along as a plain EventArgs.
    ''' </summary>
    Private Sub txt_Promocao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Promocao.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Promocao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks a promotion code against the promotion name table and shows its description in
    ''' lbl_Promocao. Setting e.Cancel keeps focus in the box until the code matches a row.
    ''' </summary>
    Private Sub txt_Promocao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Promocao.Validating

        Dim Rst_Promocao As New ADODB.Recordset
        Try

            ' A box whose text equals Variaveis.txt_DescCampo ends the check with no query and no
            ' cancel.
            If txt_Promocao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The SQL is built only from text that passes IsNumeric, so it is concatenated
            ' straight into the WHERE clause. Non-numeric text, blank included, goes to the Else
            ' branch: the label is emptied and no lookup is run.
            If IsNumeric(txt_Promocao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção."
                ' DoEvents handles pending window messages, so the new status text can be painted
                ' before the query blocks the UI thread.
                Application.DoEvents()

                Dim Cmd_Pesquisa As String = ""

                With Rst_Promocao

                    .ActiveConnection = CnBanco
                    ' A client-side cursor lets RecordCount hold the real number of rows. With a
                    ' server-side forward-only cursor ADO can return -1, and the zero test below
                    ' would then treat -1 as a match.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Cmd_Pesquisa = "SELECT CD_NOME_PROMOCAO, DS_NOME_PROMOCAO, DT_VALIDADE FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME WHERE CD_NOME_PROMOCAO = " & txt_Promocao.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Promocao, Cmd_Pesquisa)

                    Cmd_Pesquisa = String.Empty

                    ' No matching row: an error message is set on the box and the move is
                    ' cancelled. The label keeps whatever it showed before.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Only DS_NOME_PROMOCAO is read, although the query also returns the code
                        ' and the validity date. If several rows match, only the first one is
                        ' shown.
                        lbl_Promocao.Text = .Fields("DS_NOME_PROMOCAO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_Promocao = Nothing

                End With

            Else

                lbl_Promocao.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' The recordset is declared outside the Try, so this handler can still pass it to
            ' Fechar_Recordset after a failure. Validation is then cancelled as well, keeping
            ' focus in the box.
            Fechar_Recordset(Rst_Promocao)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' The key stored here ends in "_Promocao", and the three-column search form is opened with the
    ''' name "frm_Materiais_Promocao_Nome".
    ''' </summary>
    Private Sub btn_Promocao_Click(sender As Object, e As System.EventArgs) Handles btn_Promocao.Click

        Try

            Variaveis.frm_Nome = Mid(Me.Name, 1, 19) & "_Promocao"

            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Promocao_Nome", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "txt_DataGarantia_Inicial"

    Private Sub txt_DataGarantia_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DataGarantia_Inicial.GotFocus
        ComFocus(Me, txt_DataGarantia_Inicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DataGarantia_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DataGarantia_Inicial.LostFocus
        SemFocus(Me, txt_DataGarantia_Inicial, 1)
    End Sub

    ''' <summary>
    ''' The start date accepts only what Numeros lets through. Format_Data in Validating then turns
    ''' the text into a date.
    ''' </summary>
    Private Sub txt_DataGarantia_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DataGarantia_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the start date and resets the end date from it. A valid start date is copied into the
    ''' end box, so a new range always begins as a single day. A blank start date also blanks the
    ''' end date.
    ''' </summary>
    Private Sub txt_DataGarantia_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DataGarantia_Inicial.Validating

        Try

            If Trim(txt_DataGarantia_Inicial.Text) <> "" Then

                ' Format_Data returns False when the text cannot be used as a date. Validation is
                ' then cancelled and the error calls below are skipped.
                If Not Format_Data(txt_DataGarantia_Inicial, txt_DataGarantia_Inicial.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If

                txt_DataGarantia_Final.Text = txt_DataGarantia_Inicial.Text

            Else

                txt_DataGarantia_Final.Text = ""

            End If

            ' Both date boxes get Provider_Erro with an empty message. This runs whenever the
            ' start date is blank or Format_Data accepts it.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DataGarantia_Inicial, "", ErrorIconAlignment.MiddleLeft)

            Provider_Erro(frm_Principal.ErrorProvider, txt_DataGarantia_Final, "", ErrorIconAlignment.MiddleLeft)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "txt_DataGarantia_Final"

    Private Sub txt_DataGarantia_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DataGarantia_Final.GotFocus
        ComFocus(Me, txt_DataGarantia_Final, "Data Final.", 0)
    End Sub

    Private Sub txt_DataGarantia_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DataGarantia_Final.LostFocus
        SemFocus(Me, txt_DataGarantia_Final, 1)
    End Sub

    Private Sub txt_DataGarantia_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DataGarantia_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the end date against the start date. Unlike the start date, an end date earlier than
    ''' the start shows an error icon but does not set e.Cancel, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_DataGarantia_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DataGarantia_Final.Validating

        Try

            If Trim(txt_DataGarantia_Final.Text) <> "" Then

                If Not Format_Data(txt_DataGarantia_Final, txt_DataGarantia_Final.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If

                ' The test is a strict less-than on CDate values. With start 10/05 and end 01/05
                ' the error is shown; the same date in both boxes passes. The comparison is
                ' skipped while the start box is not a date.
                If IsDate(txt_DataGarantia_Inicial.Text) AndAlso CDate(txt_DataGarantia_Final.Text) < CDate(txt_DataGarantia_Inicial.Text) Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_DataGarantia_Final, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                Else

                    Provider_Erro(frm_Principal.ErrorProvider, txt_DataGarantia_Inicial, "", ErrorIconAlignment.MiddleLeft)

                    Provider_Erro(frm_Principal.ErrorProvider, txt_DataGarantia_Final, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' This branch runs only for a blank or all-space end box, and IsDate is False for
                ' that text. The start date's text is copied back, so a blank end date becomes the
                ' start date.
                If Not IsDate(txt_DataGarantia_Final.Text) Then

                    txt_DataGarantia_Final.Text = txt_DataGarantia_Inicial.Text

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ' CLASSIFICAÇÃO DO MATERIAL

#Region "txt_Classificacao_Material"

    Private Sub txt_Classificacao_Material_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao_Material.GotFocus
        ComFocus(Me, txt_Classificacao_Material, "Código da Classificação do Material.", 0)
    End Sub

    Private Sub txt_Classificacao_Material_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao_Material.LostFocus
        SemFocus(Me, txt_Classificacao_Material, 1)
    End Sub

    ''' <summary>
    ''' Same search shortcut as the promotion box, here opening the classification search.
    ''' </summary>
    Private Sub txt_Classificacao_Material_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao_Material.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Classificacao_Material_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Classificacao_Material_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao_Material.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks a classification code against the classification table and shows DS_CLASSIFICACAO in
    ''' lbl_Classificacao_Material. The steps match the promotion check: skip on txt_DescCampo, look
    ''' up numeric text, error and cancel when there are no rows.
    ''' </summary>
    Private Sub txt_Classificacao_Material_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao_Material.Validating

        Dim Rst_Classificacao As New ADODB.Recordset
        Try

            If txt_Classificacao_Material.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Classificacao_Material.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()

                Dim Cmd_Pesquisa As String

                With Rst_Classificacao

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Cmd_Pesquisa = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao_Material.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Classificacao, Cmd_Pesquisa)

                    Cmd_Pesquisa = String.Empty

                    ' The zero-row test relies on the client-side cursor set just above, as in the
                    ' promotion lookup.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao_Material, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Classificacao_Material.Text = .Fields("DS_CLASSIFICACAO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao_Material, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_Classificacao = Nothing

                End With

            Else

                lbl_Classificacao_Material.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao_Material, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' After a failure the recordset is closed through Fechar_Recordset and focus is held
            ' in the box with e.Cancel.
            Fechar_Recordset(Rst_Classificacao)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' The classification search uses the two-column frm_PesqPadrao with the suffix
    ''' "_Classificacao_Material".
    ''' </summary>
    Private Sub btn_Classificacao_Material_Click(sender As Object, e As System.EventArgs) Handles btn_Classificacao_Material.Click

        Try

            Variaveis.frm_Nome = Mid(Me.Name, 1, 19) & "_Classificacao_Material"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ' CONTRATOS

    ' CONTRATO ALTERAÇÃO

#Region "btn_Contrato_Alteracao"

    ''' <summary>
    ''' Opens the contract search. The txt_Contrato_Alteracao box calls this handler from its search
    ''' key.
    ''' </summary>
    Private Sub btn_Contrato_Alteracao_Click(sender As Object, e As System.EventArgs) Handles btn_Contrato_Alteracao.Click

        Try

            Variaveis.frm_Nome = Mid(Me.Name, 1, 19) & "_Contratos_Historico_Alteracao"

            Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "txt_Nro_Contrato"

    Private Sub txt_Nro_Contrato_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Nro_Contrato.GotFocus
        ComFocus(Me, txt_Nro_Contrato, "Número do Contrato.", 0)
    End Sub

    Private Sub txt_Nro_Contrato_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Nro_Contrato.LostFocus
        SemFocus(Me, txt_Nro_Contrato, 1)
    End Sub

    Private Sub txt_Nro_Contrato_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nro_Contrato.KeyPress
        ' The contract number is filtered by Letras, with False as its second argument, unlike the
        ' numeric boxes.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

#End Region

#Region "txt_Ano_Reajuste_Contrato"

    Private Sub txt_Ano_Reajuste_Contrato_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Ano_Reajuste_Contrato.GotFocus
        ComFocus(Me, txt_Ano_Reajuste_Contrato, "Ano do Reajuste.", 0)
    End Sub

    Private Sub txt_Ano_Reajuste_Contrato_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Ano_Reajuste_Contrato.LostFocus
        SemFocus(Me, txt_Ano_Reajuste_Contrato, 1)
    End Sub

    Private Sub txt_Ano_Reajuste_Contrato_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Reajuste_Contrato.KeyPress
        ' A semicolon is kept exactly as typed. Every other key goes through the Numeros filter.
        If e.KeyChar <> ";" Then e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "txt_Contrato_Alteracao"

    Private Sub txt_Contrato_Alteracao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Contrato_Alteracao.GotFocus
        ComFocus(Me, txt_Contrato_Alteracao, "Código do Contrato.", 1)
    End Sub

    Private Sub txt_Contrato_Alteracao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Contrato_Alteracao.LostFocus
        SemFocus(Me, txt_Contrato_Alteracao, 1)
    End Sub

    Private Sub txt_Contrato_Alteracao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contrato_Alteracao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Contrato_Alteracao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Contrato_Alteracao.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Contrato_Alteracao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks that the contract code exists in the contract table. Unlike the other lookups, it
    ''' opens the recordset itself in a retry loop and does not fill a description label.
    ''' </summary>
    Private Sub txt_Contrato_Alteracao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Contrato_Alteracao.Validating

        Try

            If txt_Contrato_Alteracao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Contrato_Alteracao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contrato."
                Application.DoEvents()

                Dim Cmd_Pesquisa As String
                ' This recordset is declared inside the If, so the outer Catch cannot reach it.
                ' Only the Catch inside the loop deals with open failures.
                Dim Rst_Contratos As New ADODB.Recordset

                With Rst_Contratos
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Cmd_Pesquisa = "SELECT CD_CONTRATO FROM DBO.TBL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = " & txt_Contrato_Alteracao.Text & ")"

                ' Each failed Open is passed to Get_DeadLock with the method name, the form name,
                ' and the message plus the SQL text. The loop tries again while Get_DeadLock
                ' returns True and stops when it returns False. A successful Open leaves the loop
                ' at once.
                Do
                    Try
                        ' No connection argument is given, so Open uses the ActiveConnection set
                        ' above. With a client-side cursor, the requested dynamic cursor type may
                        ' be changed by the provider.
                        Rst_Contratos.Open(Cmd_Pesquisa, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Cmd_Pesquisa) Then Exit Do
                    End Try
                Loop

                ' A recordset still closed after the loop means every attempt failed. Focus is
                ' held with no error icon and no Trata_Erros call here.
                If Rst_Contratos.State = ADODB.ObjectStateEnum.adStateClosed Then
                    e.Cancel = True
                    Exit Sub
                End If

                Cmd_Pesquisa = String.Empty

                With Rst_Contratos

                    ' The RecordCount test depends on the client-side cursor location set before
                    ' the loop. The message text here differs slightly from the other lookups.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato_Alteracao, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato_Alteracao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_Contratos = Nothing

            Else

                ' Non-numeric text, blank included, passes Provider_Erro an empty message and is
                ' not looked up.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato_Alteracao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Runs when cmb_Data_Filtrar changes, but reads only cmb_Relatorio and cmb_Layout, not its own
    ''' selection. For the "Contratos" report with layout "Entidade", "Valores" or "Cabeçalho", the
    ''' four contract panels are shown. "Detalhamento" and any other layout leave the panels as they
    ''' are. Any report other than "Contratos" hides all four.
    ''' </summary>
    Private Sub cmb_Data_Filtrar_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Data_Filtrar.SelectedIndexChanged

        Select Case cmb_Relatorio.Text

            Case "Contratos"

                Select Case cmb_Layout.Text

                    Case "Entidade", "Valores", "Cabeçalho"

                        pnl_Contrato_Alteracao.Visible = True : pnl_Contrato_Numero.Visible = True
                        pnl_Contrato_Mes_Reajuste.Visible = True : pnl_Contrato_Ano_Reajuste.Visible = True

                    Case "Detalhamento"


                    Case Else

                End Select

            Case Else

                pnl_Contrato_Alteracao.Visible = False : pnl_Contrato_Numero.Visible = False
                pnl_Contrato_Mes_Reajuste.Visible = False : pnl_Contrato_Ano_Reajuste.Visible = False

        End Select

    End Sub

    ' ESTADO

#Region "txt_Estado"

    ''' <summary>
    ''' The state box uses the same focus, search key, lookup and search-button pattern as the
    ''' promotion box.
    ''' </summary>
    Private Sub txt_Estado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Estado.GotFocus
        ComFocus(Me, txt_Estado, "Código da Meta.", 1)
    End Sub

    Private Sub txt_Estado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Estado.LostFocus
        SemFocus(Me, txt_Estado, 1)
    End Sub

    Private Sub txt_Estado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Estado.KeyPress
        ' NumerosP is used here in place of Numeros, so this box filters keys by a different rule
        ' than the other code boxes.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Estado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Estado.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Estado_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks the state code up in SEL_ENDERECO_ESTADOS and shows DS_ESTADO in lbl_Estado. A missing
    ''' code shows an error and cancels the move.
    ''' </summary>
    Private Sub txt_Estado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Estado.Validating

        Dim Rst_Estado As New ADODB.Recordset
        Try

            If txt_Estado.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Estado.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estado."
                Application.DoEvents()

                Dim Cmd_Pesquisa As String

                With Rst_Estado

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Cmd_Pesquisa = "SELECT CD_ESTADO, DS_ESTADO FROM DBO.SEL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_Estado.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Estado, Cmd_Pesquisa)

                    Cmd_Pesquisa = String.Empty

                    ' Zero rows from the client-side recordset means no state has this code.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Estado.Text = .Fields("DS_ESTADO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_Estado = Nothing

                End With

            Else

                ' For non-numeric or blank text the label is emptied and Provider_Erro gets an
                ' empty message. Validation is not cancelled.
                lbl_Estado.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Fechar_Recordset(Rst_Estado)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' The state search reuses the three-column search form with the suffix "_Estados_Busca" and
    ''' the name "frm_Estados".
    ''' </summary>
    Private Sub btn_Estado_Click(sender As Object, e As System.EventArgs) Handles btn_Estado.Click

        Try

            Variaveis.frm_Nome = Mid(Me.Name, 1, 19) & "_Estados_Busca"

            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Changes the visible filters only for the "Contratos" report with the "Detalhamento" layout;
    ''' every other combination does nothing. The entity button, panel and box are shown for all
    ''' three handled indexes. Index 0 shows and enables the fixed-period panel, hides the contract
    ''' number panel and hides the work controls. Index 1 hides and disables the period panel and
    ''' shows the number and work controls. Index 2 shows all of them. Index -1, or any index above
    ''' 2, leaves every control unchanged.
    ''' </summary>
    Private Sub cmb_Exibir_Detalhamento_Contratos_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Exibir_Detalhamento_Contratos.SelectedIndexChanged

        Select Case cmb_Relatorio.Text

            Case "Contratos"

                Select Case cmb_Layout.Text

                    Case "Entidade", "Valores", "Cabeçalho"

                    Case "Detalhamento"

                        If cmb_Exibir_Detalhamento_Contratos.SelectedIndex = 0 Then

                            pnl_Contrato_Fixo_Periodo.Visible = True
                            pnl_Contrato_Fixo_Periodo.Enabled = True
                            pnl_Contrato_Numero.Visible = False
                            btn_Entidade.Visible = True
                            pnl_Entidade.Visible = True
                            txt_Entidade.Visible = True
                            btn_Obra.Visible = False
                            pnl_Obra.Visible = False
                            txt_Obra.Visible = False

                        ElseIf cmb_Exibir_Detalhamento_Contratos.SelectedIndex = 1 Then

                            pnl_Contrato_Fixo_Periodo.Visible = False
                            pnl_Contrato_Fixo_Periodo.Enabled = False
                            pnl_Contrato_Numero.Visible = True
                            btn_Entidade.Visible = True
                            pnl_Entidade.Visible = True
                            txt_Entidade.Visible = True
                            btn_Obra.Visible = True
                            pnl_Obra.Visible = True
                            txt_Obra.Visible = True

                        ElseIf cmb_Exibir_Detalhamento_Contratos.SelectedIndex = 2 Then

                            pnl_Contrato_Fixo_Periodo.Visible = True
                            pnl_Contrato_Fixo_Periodo.Enabled = True
                            pnl_Contrato_Numero.Visible = True
                            btn_Entidade.Visible = True
                            pnl_Entidade.Visible = True
                            txt_Entidade.Visible = True
                            btn_Obra.Visible = True
                            pnl_Obra.Visible = True
                            txt_Obra.Visible = True

                        End If

                    Case Else

                End Select

            Case Else

        End Select

    End Sub

End Class
