' Handles focus, keystroke, lookup and validation events for the fields of this import form:
' ledger account, accounting history, destination supplier, due date, entry date, a start/end date
' range, management account and cost center. The code fields share one pattern. GotFocus/LostFocus
' go to Procedures.ComFocus/SemFocus, KeyPress passes each character through Numeros, the
' Cd_Campo_Pesq key runs the matching lookup button, and Validating checks the text against the
' database through an ADO Recordset on the shared CnBanco connection, filling the description
' label. Lookup buttons set the shared frm_Nome before calling Centra_Pesquisa. Errors are shown
' through frm_Principal.ErrorProvider, and exceptions go to Trata_Erros with the handler's name.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Net.Http
Imports ADODB
Imports AutoMapper
Imports CrystalDecisions.CrystalReports.Engine
Imports IntegradorTerceiroDocFiscal
Imports calviFen.DeclaracaoImportacao.Modelos
Imports dalroLor.NFeDLL
Imports calviFen.IntegracaoContabil.Mapear
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoDUIMP.Modelos
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form


    Private Sub ed_ArquivoXML_LostFocus(sender As Object, e As System.EventArgs) Handles ed_ArquivoXML.LostFocus

        Procedures.SemFocus(Me, ed_ArquivoXML, 1)

    End Sub
    ''' <summary>
    ''' Focus entry and exit for each field go through Procedures.ComFocus and SemFocus with the
    ''' form and the control, and these handlers add nothing of their own around those calls.
    ''' </summary>
    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus

        Procedures.ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil para Crédito.", 1)

    End Sub
    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus

        Procedures.SemFocus(Me, txt_Conta_Contabil, 1)

    End Sub
    ''' <summary>
    ''' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same lookup as the button by
    ''' calling its Click handler directly, passing the KeyEventArgs as its EventArgs.
    ''' </summary>
    Private Sub txt_Conta_Contabil_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Contabil_Click(sender, e)

        Catch Ex As Exception

            ' Every catch block appends the current method name, taken through reflection, to the
            ' message, so Trata_Erros reports which event failed along with the form name.
            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Each typed character's code goes through Numeros and the returned code replaces the key, so
    ''' Numeros alone decides what reaches the box; the same line guards the history, supplier,
    ''' date, management-account and cost-center boxes.
    ''' </summary>
    Private Sub txt_Conta_Contabil_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Validation order: empty text shows the required-field error but does not cancel, so focus
    ''' can still leave; text equal to Variaveis.txt_DescCampo skips the check entirely; numeric
    ''' text is looked up; any other text clears the label and the error and is accepted.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating

        Try

            If txt_Conta_Contabil.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Código da Conta Contábil é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Contabil.Text = ""
                Exit Sub

            End If

            If txt_Conta_Contabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil.Text) Then

                ' The status text is set and DoEvents pumps messages so it repaints before the
                ' synchronous query runs; this handler does not clear it afterwards.
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim SQL As String
                With Rst

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows, so RecordCount below is an
                    ' actual count rather than the -1 a forward-only server cursor can report.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The lookup matches the typed code only within the current Codigo_Empresa and
                    ' only rows with X_TIPO = 0 and X_ATIVO = 1, so a code from another company or
                    ' an inactive account counts as not found.
                    SQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " _
                        & "WHERE CD_CONTA = " & txt_Conta_Contabil.Text _
                        & " AND CD_EMPRESA = " & Codigo_Empresa & " AND (X_TIPO = 0) AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                    SQL = ""

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until a code that
                        ' exists is entered.
                        e.Cancel = True

                    Else

                        ' The bang syntax reads DS_CONTA from the Recordset's current row, which
                        ' right after opening is the first row returned.
                        lbl_Conta_Contabil.Text = !DS_CONTA
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst = Nothing

            Else

                lbl_Conta_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Contabil.Click

        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Historico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.GotFocus

        Procedures.ComFocus(Me, txt_Historico, "Código do Histórico.", 0)

    End Sub
    Private Sub txt_Historico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.LostFocus

        Procedures.SemFocus(Me, txt_Historico, 1)

    End Sub
    Private Sub txt_Historico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Historico_Click(sender, e)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Historico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Same flow as the ledger account check, but the history table is filtered only on X_ATIVO =
    ''' 1, with no company condition.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating

        Try

            If txt_Historico.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Historico.Text = ""
                Exit Sub

            End If

            If txt_Historico.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) Then

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim SQL As String
                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO " _
                        & "WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                    SQL = ""

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Registro Encontrado com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Historico.Text = !DS_HISTORICO
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst = Nothing

            Else

                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Historico_Click(sender As Object, e As System.EventArgs) Handles btn_Historico.Click

        Try

            ' Appending _Historicos sets frm_Nome apart from the plain Me.Name used by the ledger,
            ' management account, cost center and project lookups, and frm_PesqPadrao receives
            ' frm_Contabil_Historicos as its second argument.
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtVencimento.GotFocus

        Procedures.ComFocus(Me, txt_DtVencimento, "Data de Vencimento da Parcela.", 0)

    End Sub
    Private Sub txt_DtVencimento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtVencimento.LostFocus

        Procedures.SemFocus(Me, txt_DtVencimento, 1)

    End Sub
    Private Sub txt_DtVencimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating

        Try

            ' A blank due date is accepted with no error shown; only non-blank text goes to
            ' Format_Data, and its False result cancels and keeps focus here.
            If Trim(txt_DtVencimento.Text) = "" Then Exit Sub
            If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then e.Cancel = True

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Fornecedor_Destino_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Fornecedor_Destino.GotFocus

        Procedures.ComFocus(Me, txt_Fornecedor_Destino, "Código do Fornecedor Destino.", 1)

    End Sub
    Private Sub txt_Fornecedor_Destino_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Fornecedor_Destino.LostFocus

        Procedures.SemFocus(Me, txt_Fornecedor_Destino, 1)

    End Sub
    Private Sub txt_Fornecedor_Destino_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor_Destino.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Fornecedor_Destino_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor_Destino.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Fornecedor_Destino_Click(sender, e)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Unlike the other code fields, empty text is not tested first: IsNumeric is False for it, so
    ''' blank text falls into the Else branch and is judged by the Sintegra value there.
    ''' </summary>
    Private Sub txt_Fornecedor_Destino_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor_Destino.Validating

        Try

            If IsNumeric(txt_Fornecedor_Destino.Text) = True Then

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim SQL As String
                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The typed number matches either the entity code or NR_CPFCNPJ as returned by
                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO, so the same box accepts a code or a document
                    ' number.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " _
                        & "WHERE (CD_ENTIDADE = " & txt_Fornecedor_Destino.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor_Destino.Text & "')"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                    SQL = ""

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' On a match the box is rewritten with CD_ENTIDADE, so a document number
                        ' that matched is replaced by that entity's code; when several rows match,
                        ' the first row's values are used.
                        txt_Fornecedor_Destino.Text = !CD_ENTIDADE
                        lbl_Fornecedor_Destino.Text = !DS_ENTIDADE
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst = Nothing

            Else

                lbl_Fornecedor_Destino.Text = ""
                ' The Sintegra box of frm_NotaFiscal_Entrada decides whether a blank or
                ' non-numeric supplier is an error: for 9, 10 and 11 it always is, for 57 and 8
                ' only when X_Obrigatorio_Fornecedor_57_8 is True, and for other values the error
                ' is cleared. The text is compared numerically with these case values. No branch
                ' cancels, so focus can leave either way.
                Select Case frm_NotaFiscal_Entrada.txt_Sintegra.Text
                    Case 9, 10, 11
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Código do Fornecedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Case 57, 8
                        ' When the flag is False nothing is called, so whatever error icon the box
                        ' already had stays as it was.
                        If X_Obrigatorio_Fornecedor_57_8 = True Then

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Código do Fornecedor de Destino é Obrigatório Segundo as Configurações de Compra.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If

                    Case Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End Select

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Fornecedor_Destino_Click(sender As Object, e As System.EventArgs) Handles btn_Fornecedor_Destino.Click

        Try

            frm_Nome = Me.Name & "_Fornecedor_Destino"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + (vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' An empty entry date shows the required error without cancelling; the Trim test then catches
    ''' whitespace-only text, which exits with no error shown. Only text with characters goes to
    ''' Format_Data, and a valid date clears the icon.
    ''' </summary>
    Private Sub txtDataEntrada_Validating(sender As Object, e As CancelEventArgs) Handles txtDataEntrada.Validating
        Try
            If txtDataEntrada.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtDataEntrada, "A Data Entrada é Obrigatório.", ErrorIconAlignment.MiddleRight)
                Exit Sub
            End If
            If Trim(txtDataEntrada.Text) = "" Then Exit Sub

            If Format_Data(txtDataEntrada, txtDataEntrada.Text) = False Then
                e.Cancel = True
            Else
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtDataEntrada, "", ErrorIconAlignment.MiddleRight)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & (vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only SelectedIndex 2 enables the manual entry date, flagging it at once when it is empty;
    ''' every other choice disables the box and clears its error icon.
    ''' </summary>
    Private Sub cmb_DataEntrada_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmb_DataEntrada.SelectionChangeCommitted
        If cmb_DataEntrada.SelectedIndex = 2 Then
            txtDataEntrada.Enabled = True
            If txtDataEntrada.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtDataEntrada, "A Data Entrada é Obrigatório.", ErrorIconAlignment.MiddleRight)
                Exit Sub
            End If
        Else
            txtDataEntrada.Enabled = False
            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtDataEntrada, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    ''' <summary>
    ''' One handler filters keys for the entry date and both dates of the search range through
    ''' Numeros.
    ''' </summary>
    Private Sub txt_Data_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataEntrada.KeyPress, txt_dataInicialZen.KeyPress, txt_dataFinalZen.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_dataInicialZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataInicialZen.Validating
        Try
            ValidarCampoData(txt_dataInicialZen, e)
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The final date is checked on its own first; only if that passes and both boxes hold
    ''' parseable dates are they compared. Equal dates are accepted because the test is strictly
    ''' less than: a start of 10/05 with an end of 09/05 shows the error on the end box without
    ''' cancelling, while an end of 10/05 clears the icons on both boxes.
    ''' </summary>
    Private Sub txt_dataFinalZen_Validating(sender As Object, e As CancelEventArgs) Handles txt_dataFinalZen.Validating
        Try
            ValidarCampoData(txt_dataFinalZen, e)
            If e.Cancel Then Exit Sub

            If IsDate(txt_dataInicialZen.Text) AndAlso IsDate(txt_dataFinalZen.Text) Then
                If CDate(txt_dataFinalZen.Text) < CDate(txt_dataInicialZen.Text) Then
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_dataFinalZen, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_dataInicialZen, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_dataFinalZen, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both range dates: blank or whitespace text is allowed and clears the icon,
    ''' otherwise Format_Data decides, and a False result shows Data inválida and cancels.
    ''' Exceptions are handled here, so the caller's Try sees only its own errors and reads whatever
    ''' e.Cancel was left as.
    ''' </summary>
    Private Sub ValidarCampoData(txt As TextBox, e As CancelEventArgs)
        Try
            If String.IsNullOrWhiteSpace(txt.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Not Format_Data(txt, txt.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt, "Data inválida.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnConsultaCTeZen_Click(sender As Object, e As EventArgs) Handles btnConsultaCTeZen.Click
        Call ExecutarConsultaFendaNor()
    End Sub

    ''' <summary>
    ''' _tempoRestantePesquisaZen is compared to DateTime.Now, so it holds a deadline rather than a
    ''' duration: each tick before that moment refreshes the countdown label, and the first tick at
    ''' or after it calls PararCronometro.
    ''' </summary>
    Private Sub timerPesquisaZen_Tick(sender As Object, e As EventArgs) Handles timerPesquisaZen.Tick
        If _tempoRestantePesquisaZen > DateTime.Now Then
            Call AtualizarLabelCronometro()
        Else
            PararCronometro()
        End If
    End Sub


    ''' <summary>
    ''' A checkbox edit in the Importar column is committed as soon as the cell becomes dirty, so
    ''' the new value reaches the cell and its value-change events fire without waiting for the user
    ''' to leave the cell; other columns commit as usual.
    ''' </summary>
    Private Sub dgv_Pesquisa_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.CurrentCellDirtyStateChanged
        If dgv_Pesquisa.CurrentCell.ColumnIndex = dgv_Pesquisa.Columns("Importar").Index Then
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    ''' <summary>
    ''' The management account, cost center and project lookups all set frm_Nome to the plain form
    ''' name, the same value the ledger account lookup uses, so that value alone does not tell these
    ''' lookups apart.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
    End Sub
    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
    End Sub
    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPadrao, "frm_Importar_NFe", False, False)
    End Sub
    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        ComFocus(Me, txt_Conta_Gerencial, "Conta Gerencial", 1)
    End Sub
    ''' <summary>
    ''' Unlike the earlier KeyDown handlers, the management account and cost center handlers have no
    ''' Try block, so an exception from the lookup is not passed to Trata_Erros here.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            btn_Conta_Gerencial_Click(sender, e)
        End If
    End Sub
    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub
    ''' <summary>
    ''' All checking for this box is in ValidarCampoContaGerencial, which receives no event
    ''' arguments, so this handler never sets e.Cancel itself.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        ValidarCampoContaGerencial()
    End Sub
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        ComFocus(Me, txt_Centro_Custo, "Centro de Custo", 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            btn_Centro_Custo_Click(sender, e)
        End If
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    ''' <summary>
    ''' The lookup and label fill go through BuscaNomePesquisaSecundaria with the
    ''' SEL_CUSTOS_CENTRO_CUSTOS source, its description and code columns, a filter for the current
    ''' Codigo_Empresa and active rows, and the DesdobramentoCustoObrigatorio setting; e is not
    ''' passed, so this handler does not cancel focus itself.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then Exit Sub
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custos."

            Call BuscaNomePesquisaSecundaria(txt_Centro_Custo.Text, "SEL_CUSTOS_CENTRO_CUSTOS", lbl_Centro_Custo, txt_Centro_Custo, "DS_CENTRO_CUSTO", "CD_CENTRO_CUSTO", $"CD_EMPRESA = {Codigo_Empresa} AND X_ATIVO = 1", _configuracoesPadraoSistema.DesdobramentoCustoObrigatorio, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & (vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
End Class
