' Handles the lookup fields on the branch form: warehouse, accounting accounts and accounting
' history codes. Each field follows the same cycle. Focus events call ComFocus and SemFocus, and
' KeyPress passes every character through Numeros. The Cd_Campo_Pesq key in KeyDown runs the
' field's button handler, which sets the shared frm_Nome and then opens a search form through
' Centra_Pesquisa. Validating queries the database over CnBanco with an ADODB recordset and either
' copies the description into the matching label or marks the box with frm_Principal's
' ErrorProvider and cancels. Errors go to Trata_Erros with the handler name taken from MethodBase,
' which is why System.Reflection is imported.
Imports System.Reflection

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the warehouse code against TBL_MATERIAIS_ALMOXARIFADO for the current company and
    ''' branch. An empty box is flagged only when X_Controle_por_Almoxarifado is 1. Even then
    ''' e.Cancel stays False, so the user can still leave the field. Only a numeric code that finds
    ''' no row keeps focus here. Non-numeric text is accepted with an empty label and no error.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            If txt_Almoxarifado.Text = "" Then
                If X_Controle_por_Almoxarifado = 1 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    lbl_Almoxarifado.Text = ""
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    lbl_Almoxarifado.Text = ""
                End If
            Else
                ' When the text equals txt_DescCampo the whole lookup is skipped, so the label and
                ' error icon keep whatever they showed before.
                If Not txt_Almoxarifado.Text = txt_DescCampo Then
                    If IsNumeric(txt_Almoxarifado.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                        ' DoEvents lets the status bar repaint the waiting message before the
                        ' synchronous query blocks the UI thread.
                        Application.DoEvents()

                        Dim rst As New ADODB.Recordset
                        Dim sql As String = ""

                        With rst
                            .ActiveConnection = CnBanco
                            ' A client-side cursor makes ADO fill RecordCount with the real number
                            ' of rows. With a server-side forward-only cursor it reports -1, and
                            ' the zero test below would not detect a missing code.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' The code is placed unquoted into the SQL, which is why the IsNumeric
                        ' check comes first. Example: code 12, Codigo_Empresa 1 and Codigo_Filial
                        ' 3 give "... WHERE CD_ALMOXARIFADO = 12 AND (CD_EMPRESA = 1) AND
                        ' (CD_FILIAL = 3)".
                        sql = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                        ' Abrir_RecordSet receives the handler and form names together with the
                        ' recordset and the query text; the query string is emptied right after
                        ' the call.
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, sql) : sql = String.Empty

                        If rst.RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Setting e.Cancel keeps focus in the box until a code that exists is
                            ' typed or chosen through the search.
                            e.Cancel = True
                        Else
                            ' Only the current (first) row's description is read; any further
                            ' matching rows are ignored.
                            lbl_Almoxarifado.Text = rst.Fields("DS_ALMOXARIFADO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        rst.Close()

                        ' Both the found and not-found branches reach this close-and-release step,
                        ' so the recordset never outlives the handler on the normal path.
                        rst = Nothing
                    Else
                        lbl_Almoxarifado.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception is reported and not rethrown, so validation ends with e.Cancel at
            ' whatever value it held when the error occurred.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is assigned before Centra_Pesquisa so it is already set when the three-column
    ''' search opens. The "_Almoxarifado" suffix on this form's name is what sets this call apart
    ''' from the other searches this form launches.
    ''' </summary>
    Private Sub btn_Almoxarifado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try

            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Conta_CTB_Recebimento_Servicos_AVista"

    ''' <summary>
    ''' The prompt text and the value 1 go to ComFocus; the matching LostFocus handler hands the
    ''' same control to SemFocus.
    ''' </summary>
    Private Sub txt_Conta_CTB_Recebimento_Servicos_AVista_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Recebimento_Servicos_AVista.GotFocus
        ComFocus(Me, txt_Conta_CTB_Recebimento_Servicos_AVista, "Código da Conta Contábil de Recebimentos de Serviços à Vista.", 1)
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_Servicos_AVista_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Recebimento_Servicos_AVista.LostFocus
        SemFocus(Me, txt_Conta_CTB_Recebimento_Servicos_AVista, 1)
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_Servicos_AVista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Recebimento_Servicos_AVista.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq runs the button's own handler, so the keyboard and the
            ' button open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_CTB_Recebimento_Servicos_AVista_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_Servicos_AVista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Recebimento_Servicos_AVista.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code. For example, '7' arrives as code 55 and Numeros(55) decides what reaches the
        ' box. Every code box in this file uses this same mapping.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the account in TBL_CONTABIL_PLANO_CONTAS for the current company only, with X_TIPO
    ''' = 0. Empty text gets no special case: IsNumeric("") is False, so an empty box clears the
    ''' label and error and is allowed to pass.
    ''' </summary>
    Private Sub txt_Conta_CTB_Recebimento_Servicos_AVista_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Recebimento_Servicos_AVista.Validating
        Try
            If txt_Conta_CTB_Recebimento_Servicos_AVista.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB_Recebimento_Servicos_AVista.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Rec. Serviços a Vista."
                Application.DoEvents()

                Dim sql As String
                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Example: account 3101 with Codigo_Empresa 1 gives "... WHERE CD_CONTA = 3101 AND
                ' CD_EMPRESA = 1 AND X_TIPO = 0". An existing account with a different X_TIPO is
                ' reported as not found.
                sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Recebimento_Servicos_AVista.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, sql) : sql = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Recebimento_Servicos_AVista, "Nenhuma Conta Contábil com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' A missing account holds focus here, while non-numeric text in the Else
                    ' branch does not.
                    e.Cancel = True
                Else
                    lbl_Conta_CTB_Recebimento_Servicos_AVista.Text = rst.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Recebimento_Servicos_AVista, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst.Close()
                rst = Nothing
            Else
                lbl_Conta_CTB_Recebimento_Servicos_AVista.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Recebimento_Servicos_AVista, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This button and the Multa_Rec button open frm_PesqContabil_Plano_Contas with identical
    ''' arguments. Only the frm_Nome suffix tells the two calls apart, so the suffixes must stay
    ''' distinct.
    ''' </summary>
    Private Sub btn_Conta_CTB_Recebimento_Servicos_AVista_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Recebimento_Servicos_AVista.Click
        Try
            frm_Nome = Me.Name & "_Recebimento_Servicos_AVista"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the branch goals detail only when txt_Codigo is numeric and Busca_Count finds at least
    ''' one TBL_EMPRESAS_FILIAIS row with that CD_FILIAL. The count filters on CD_FILIAL alone, with
    ''' no company condition. A code with no stored branch does nothing.
    ''' </summary>
    Private Sub btn_Metas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txt_Codigo.Text) Then
            If Busca_Count("TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Codigo.Text) > 0 Then
                Centra_Detalhamento(frm_Filial_Metas, 5)
            End If
        End If
    End Sub

#Region "Histórico_Adiantamento_Pagar"

    Private Sub txt_Historico_Adiantamento_Pagar_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico_Adiantamento_Pagar.GotFocus
        ComFocus(Me, txt_Historico_Adiantamento_Pagar, "Código do Histórico Adiantamento de Pagamentos.", 0)
    End Sub

    Private Sub txt_Historico_Adiantamento_Pagar_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico_Adiantamento_Pagar.LostFocus
        SemFocus(Me, txt_Historico_Adiantamento_Pagar, 1)
    End Sub

    Private Sub txt_Historico_Adiantamento_Pagar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Adiantamento_Pagar.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Historico_Adiantamento_Pagar_Click(sender, e)
    End Sub

    Private Sub txt_Historico_Adiantamento_Pagar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Adiantamento_Pagar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' This is the one history field that is required. An empty box shows the error and exits
    ''' without cancelling, so focus may still leave. After the txt_DescCampo check, the code is
    ''' looked up in TBL_CONTABIL_HISTORICO.
    ''' </summary>
    Private Sub txt_Historico_Adiantamento_Pagar_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Adiantamento_Pagar.Validating
        Try

            If txt_Historico_Adiantamento_Pagar.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Pagar, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Historico_Adiantamento_Pagar.Text = ""
                ' Exiting here skips the txt_DescCampo comparison and the database lookup for an
                ' empty box.
                Exit Sub
            End If

            If txt_Historico_Adiantamento_Pagar.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_Adiantamento_Pagar.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Rec. Descontos."
                Application.DoEvents()

                Dim sql As String
                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The history filter has no company condition and requires X_ATIVO = 1, so an
                ' inactive history is reported as not found. Example: "5" gives "... WHERE
                ' CD_HISTORICO = 5 AND X_ATIVO = 1".
                sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Adiantamento_Pagar.Text & " AND X_ATIVO = 1"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, sql) : sql = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Pagar, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico_Adiantamento_Pagar.Text = rst.Fields("DS_HISTORICO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Pagar, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst.Close()
                rst = Nothing
            Else
                lbl_Historico_Adiantamento_Pagar.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Pagar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Adiantamento_Pagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Adiantamento_Pagar.Click
        Try
            frm_Nome = Me.Name & "_Pagamentos_Adiantamento_Historicos"
            ' Both history buttons open frm_PesqPadrao with "frm_Contabil_Historicos" as the
            ' second argument. They differ only in the frm_Nome suffix.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Conta_CTB_Multa_Rec"

    Private Sub txt_Conta_CTB_Multa_Rec_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Multa_Rec.GotFocus
        ComFocus(Me, txt_Conta_CTB_Multa_Rec, "Código da Conta Contábil Multa de Recebimentos.", 1)
    End Sub

    Private Sub txt_Conta_CTB_Multa_Rec_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Multa_Rec.LostFocus
        SemFocus(Me, txt_Conta_CTB_Multa_Rec, 1)
    End Sub

    Private Sub txt_Conta_CTB_Multa_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Multa_Rec.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The handler bound to btn_Conta_CTB_Multa_Rec.Click is named
                ' btn_Conta_CTC_Multa_Rec_Click. Renaming either one means updating this call too.
                btn_Conta_CTC_Multa_Rec_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Multa_Rec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Multa_Rec.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Uses the same query shape as the services account: the current company only, with X_TIPO =
    ''' 0. The result goes into lbl_Conta_CTB_Multa_Rec. Empty text is not numeric, so it clears the
    ''' label and passes.
    ''' </summary>
    Private Sub txt_Conta_CTB_Multa_Rec_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Multa_Rec.Validating
        Try
            If txt_Conta_CTB_Multa_Rec.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB_Multa_Rec.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Multa."
                Application.DoEvents()

                Dim sql As String
                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Multa_Rec.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, sql) : sql = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Multa_Rec, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the account box until a code that exists in the
                    ' chart for this company is entered.
                    e.Cancel = True
                Else
                    lbl_Conta_CTB_Multa_Rec.Text = rst.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Multa_Rec, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst.Close()
                rst = Nothing
            Else
                lbl_Conta_CTB_Multa_Rec.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Multa_Rec, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTC_Multa_Rec_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Multa_Rec.Click
        Try

            frm_Nome = Me.Name & "_MultaRec"
            ' The "_MultaRec" suffix is the only difference from the services account search that
            ' uses the same form.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Histórico_Multa_Rec"

    Private Sub txt_Historico_Multa_Rec_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico_Multa_Rec.GotFocus
        ComFocus(Me, txt_Historico_Multa_Rec, "Código do Histórico de Multa de Recebimentos.", 0)
    End Sub

    Private Sub txt_Historico_Multa_Rec_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico_Multa_Rec.LostFocus
        SemFocus(Me, txt_Historico_Multa_Rec, 1)
    End Sub

    Private Sub txt_Historico_Multa_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Multa_Rec.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Multa_Rec_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_Multa_Rec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Multa_Rec.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike Adiantamento_Pagar, this field has no empty check. Empty text falls into the
    ''' non-numeric branch, clearing the label and error, so this history may be left blank.
    ''' </summary>
    Private Sub txt_Historico_Multa_Rec_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Multa_Rec.Validating
        Try

            If txt_Historico_Multa_Rec.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_Multa_Rec.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Rec. Multa."
                Application.DoEvents()

                Dim sql As String
                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The same active-only, company-independent history query as the advance-payment
                ' field. The description lands in lbl_Historico_Multa_Rec.
                sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Multa_Rec.Text & " AND X_ATIVO = 1"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, sql) : sql = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Multa_Rec, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' A numeric code with no active history keeps focus until it is corrected.
                    e.Cancel = True
                Else
                    lbl_Historico_Multa_Rec.Text = rst.Fields("DS_HISTORICO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Multa_Rec, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst.Close()
                rst = Nothing
            Else
                lbl_Historico_Multa_Rec.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Multa_Rec, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Multa_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Multa_Rec.Click
        Try
            frm_Nome = Me.Name & "_Multa_Recebimentos_Historicos"
            ' The "_Multa_Recebimentos_Historicos" suffix separates this search from the
            ' advance-payment history search that uses the same form and arguments.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' These payment-penalty handlers wrap even the ComFocus and SemFocus calls in Try. An error
    ''' there is reported through Trata_Erros instead of leaving the focus event.
    ''' </summary>
    Private Sub txt_Conta_CTB_Multa_Pag_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Multa_Pag.GotFocus
        Try
            ComFocus(Me, txt_Conta_CTB_Multa_Pag, "Código da Conta Contábil Multa de Pagamentos.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Multa_Pag_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Multa_Pag.LostFocus
        Try
            SemFocus(Me, txt_Conta_CTB_Multa_Pag, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Multa_Pag_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_Multa_Pag.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key runs btn_Conta_CTC_Multa_Pag_Click with the key event's sender
                ' and arguments, the same path as the other account fields.
                btn_Conta_CTC_Multa_Pag_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Multa_Pag_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_Multa_Pag.KeyPress
        ' Uses the same Numeros character mapping as the other code boxes, so only what Numeros
        ' returns for each typed code reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
