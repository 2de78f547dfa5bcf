' Checks the carteira, forma de pagamento and serviço codes typed on the contract maintenance form
' against the database, fills the matching description labels and flags problems through the main
' form's ErrorProvider. Each Validating handler shows a status message, builds a SQL query, opens
' a client-side recordset through Abrir_RecordSet, and then either cancels the focus change or
' shows the description. The search buttons set the shared frm_Nome before opening frm_PesqPadrao.
' The serviço check also reads txt_Entidade, and a toggle button shows the order-generation group
' only while dgv_Nota has rows.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

#Region "Contrato"

    Private Sub txt_Carteira_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            ' When the box text equals txt_DescCampo, no lookup runs and validation passes without
            ' touching the label or the error icon.
            If (txt_Carteira.Text = txt_DescCampo) Then
                Exit Sub
            End If

            ' Non-numeric or empty text goes to the Else branch, which clears the label and the
            ' icon so the field passes. IsNumeric can accept a value beyond the Integer range;
            ' CInt then throws, the Catch reports it, and e.Cancel stays False.
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                RecordSet.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount hold the real number of fetched rows, and
                ' the zero test below depends on that.
                RecordSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim strSql As String

                ' With validarFiliaisCarteiraPagamento set, the query text comes from
                ' ValidarFiliaisCarteira. Otherwise the only conditions are a matching code and
                ' X_ATIVO = 1.
                If Me.validarFiliaisCarteiraPagamento Then
                    strSql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    strSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CInt(txt_Carteira.Text).ToString() & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, strSql)
                strSql = String.Empty

                ' With no row found, the error icon gets a message and e.Cancel keeps focus in the
                ' box. lbl_Carteira keeps whatever text it had before.
                If (RecordSet.RecordCount = 0) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = RecordSet("DS_CARTEIRA").Value
                    ' An empty message clears any icon left by an earlier failed attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                RecordSet.Close()
                RecordSet = Nothing
            Else

                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try

            ' frm_Nome is set to the form name plus "_Carteira" before the shared search form
            ' opens.
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            Dim KeyCode As Integer = e.KeyCode

            ' Pressing the key whose code equals Cd_Campo_Pesq does the same as clicking the
            ' search button.
            If KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Each typed character is passed to Numeros as its character code, and the returned code
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If (txt_FrPagto.Text = txt_DescCampo) Then
                Exit Sub
            End If
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                RecordSet.ActiveConnection = CnBanco
                RecordSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim strSql As String

                ' The rules match the carteira handler: the same flag picks
                ' ValidarFiliaisFormaPagamento, and a missing row cancels while leaving
                ' lbl_FrPagto unchanged.
                If Me.validarFiliaisCarteiraPagamento Then
                    strSql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    strSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CInt(txt_FrPagto.Text).ToString() & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, strSql)
                strSql = String.Empty

                If (RecordSet.RecordCount = 0) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = RecordSet("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                RecordSet.Close()
                RecordSet = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix on frm_Nome distinguishes this search from the carteira search
            ' on the same form.
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating
        Try
            ' This handler does not compare against txt_DescCampo. Empty text clears the icon and
            ' passes, and non-numeric text has no Else branch, so the label and icon stay as they
            ' were.
            If (txt_Servico.Text = "") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If IsNumeric(txt_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                Application.DoEvents()

                ' The code is read as Long here, so larger codes are accepted than in the carteira
                ' and forma de pagamento handlers.
                Dim cdServico As Long = CLng(txt_Servico.Text)
                Dim RecordSet As New ADODB.Recordset
                Dim strSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' A service matches the branch when CD_FILIAL_MATERIAL is NULL (every branch),
                    ' equals Codigo_Filial, or holds it inside a semicolon list. For example,
                    ' '1;3;5' matches Codigo_Filial '3' through the '%;3;%' pattern.
                    strSql = "SELECT CD_MATERIAL, DS_MATERIAL AS DS_SERVICO, DS_ABREVIATURA, VL_VENDA " & _
                             "FROM DBO.SEL_MATERIAIS " & _
                             "WHERE X_SERVICO = 1 AND CD_MATERIAL = " & cdServico.ToString() & _
                             " AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, strSql)
                    strSql = String.Empty

                    ' Unlike the other two lookups, a missing service also clears lbl_Servico.
                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Serviço com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_Servico.Text = ""
                        e.Cancel = True
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Serviços Autorizados Entidade."
                        Application.DoEvents()

                        ' The entity check runs only when txt_Entidade is not blank. Non-numeric
                        ' entity text makes CLng throw into the Catch, and the service then passes
                        ' validation.
                        If Trim(txt_Entidade.Text) <> "" Then
                            Dim cdEntidade As Long = CLng(txt_Entidade.Text)
                            ' An entity with no rows in TBL_ENTIDADES_SERVICOS_AUTORIZADOS may use
                            ' any service. For example, if entity 10 lists services 5 and 7,
                            ' service 8 counts 0 and is refused, while an entity with no list
                            ' accepts 8.
                            If Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_ENTIDADE = " & cdEntidade.ToString()) > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço esta Autorizado para Entidade."
                                Application.DoEvents()

                                If Busca_Count("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_SERVICO = " & cdServico.ToString() & " AND CD_ENTIDADE = " & cdEntidade.ToString()) <= 0 Then
                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Serviço não Autorizado para Entidade Atual!" & vbNewLine & "Verifique os Serviços Autorizados do Cliente!", ErrorIconAlignment.MiddleLeft)
                                    e.Cancel = True
                                    ' The early exit skips the Close at the end of the With block,
                                    ' so the recordset is closed here instead.
                                    .Close()
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' DS_SERVICO is the alias the query gives to DS_MATERIAL.
                        lbl_Servico.Text = .Fields("DS_SERVICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    RecordSet = Nothing
                End With
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Gerar Nova Ordem de Serviço"

    Private Sub btn_MostraGerarOrdem_Click(sender As System.Object, e As System.EventArgs) Handles btn_MostraGerarOrdem.Click
        Try
            ' With no rows in dgv_Nota, the group's visibility is left unchanged whatever the
            ' button shows.
            If (dgv_Nota.RowCount <= 0) Then
                Exit Sub
            End If

            If btn_MostraGerarOrdem.Checked Then
                gb_Gerar_Ordem_Servico.Visible = True
                ' Showing the group moves focus to txt_Carteira, so leaving that box triggers its
                ' Validating lookup.
                txt_Carteira.Focus()
            Else
                gb_Gerar_Ordem_Servico.Visible = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
