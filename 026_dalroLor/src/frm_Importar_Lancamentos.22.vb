' Lets the user enter and check three codes on this import form: a service nature (CME), a
' forwarding carrier and a currency. Each code box filters keystrokes through Numeros, opens a
' search form from its button, or from its key when the key pressed equals Cd_Campo_Pesq. On
' Validating, each box runs a query on CnBanco through Abrir_RecordSet, then shows the description
' in its label or sets an error icon on frm_Principal.ErrorProvider. A checkbox can switch the
' service nature off. The type combo decides the delivery-date column and which seller, job and
' partial-import controls are enabled, using the caller held in frm_Importar.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Servicos"

    Private Sub txt_CME_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Servico.KeyPress
        ' The typed character's code goes through Numeros, and the result replaces the keystroke,
        ' so the box only receives what Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Servico.Validating
        Try
            ' When the text equals txt_DescCampo, validation ends at once and the label and error
            ' icon stay as they were.
            If txt_CME_Servico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_Servico.Text) Then
                Dim Rst As Recordset = New Recordset
                Dim Str As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side ADO cursor gives a real RecordCount after opening, and the
                    ' empty check below depends on that count.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    '== Verificar se o usuário tem permissão de acesso a esta natureza
                    If Codigo_Usuario <> 0 Then
                        ' When Usa_Controle_Natureza_Estoque is 0, nature access control is off,
                        ' so a logged-in user gets the same unrestricted query as Codigo_Usuario =
                        ' 0.
                        If Usa_Controle_Natureza_Estoque = 0 Then
                            Str = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Servico.Text & ") AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1)"
                        ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                            ' The joined queries also select DS_CME, the only field read after the
                            ' lookup, so every branch fills the label in the same way.
                            Str = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " &
                                  "FROM dbo.TBL_CME INNER JOIN " &
                                  "dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                                  "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME_Servico.Text & ") AND " &
                                  "dbo.TBL_CME.CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"

                        Else
                            Str = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " &
                                  "FROM dbo.TBL_CME INNER JOIN " &
                                  "dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                                  "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME_Servico.Text & ") AND " &
                                  "dbo.TBL_CME.CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                        End If
                    Else
                        Str = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Servico.Text & ") AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1)"
                    End If

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, Str)
                    Str = String.Empty

                    ' An unknown code, or one the user has no access to, gives zero rows. Setting
                    ' e.Cancel keeps focus in the box until the code is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On success the label shows the description from the first row, and the
                        ' error icon is cleared with an empty message.
                        lbl_CME_Servico.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, clears the label and shows a
                ' required-field message. Validating is not cancelled here, so focus can still
                ' leave.
                lbl_CME_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception, such as a failed query, goes to Trata_Erros with the handler's name.
            ' The label and error icon keep their earlier state.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Servico.Click
        ' frm_Nome is set to this form's name plus a suffix for this lookup before the search form
        ' opens. Each of the three buttons uses a different suffix.
        frm_Nome = Me.Name & "_Servicos"
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub X_Natureza_Servico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_Natureza_Servico.CheckedChanged
        ' Checking the box clears the service code and its description, disables its controls and
        ' removes any error icon, so no old error stays on a disabled field. Unchecking only
        ' enables the controls again and does not restore the cleared code.
        If X_Natureza_Servico.Checked = True Then
            txt_CME_Servico.Text = ""
            lbl_CME_Servico.Text = ""
            txt_CME_Servico.Enabled = False
            btn_CME_Servico.Enabled = False
            lab_CME_Servico.Enabled = False
            lbl_CME_Servico.Enabled = False
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_CME_Servico.Enabled = True
            btn_CME_Servico.Enabled = True
            lab_CME_Servico.Enabled = True
            lbl_CME_Servico.Enabled = True
        End If
    End Sub

#End Region

#Region "Transportador De Redespacho"

    Private Sub txt_Transportador_Redespacho_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Transportador_Redespacho.GotFocus
        Call ComFocus(Me, txt_Transportador_Redespacho, "Código do Transportador de Redespacho.", 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Transportador_Redespacho.LostFocus
        Call SemFocus(Me, txt_Transportador_Redespacho, 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador_Redespacho.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_Redespacho_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador_Redespacho.KeyDown
        Try
            ' The key that matches Cd_Campo_Pesq runs the button's click handler, so the keyboard
            ' and the button open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Transportador_Redespacho_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Redespacho_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador_Redespacho.Validating
        Try
            ' Uses the same txt_DescCampo early exit as the service code.
            If txt_Transportador_Redespacho.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                Dim Rst As Recordset = New Recordset
                Dim Str As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities with X_Transportador = 1 are accepted, so a valid entity code
                    ' that is not a carrier still fails with the "no carrier" message.
                    Str = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador_Redespacho.Text & " AND X_Transportador = 1"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, Str)
                    Str = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the carrier box until a carrier code is found.
                        e.Cancel = True
                    Else
                        lbl_Transportador_Redespacho.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Unlike the service code, non-numeric or empty carrier text is allowed. The label
                ' and error icon are simply cleared.
                lbl_Transportador_Redespacho.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Redespacho_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Transportador_Redespacho.Click
        Try
            frm_Nome = Me.Name & "_Transportador_Redespacho"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' As with the carrier box, the search key opens the currency search through the button
            ' handler.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) Then
                ' The status text is set and DoEvents runs before the query so the message appears
                ' while the lookup is in progress.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim Rst As Recordset = New Recordset
                Dim Str As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The currency is looked up only by CD_MOEDA in SEL_FINANCEIRO_MOEDAS, with no
                    ' user or type filter.
                    Str = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, Str)
                    Str = String.Empty

                    ' A missing currency cancels validation and holds focus. Note that the
                    ' "searching" status text set above is not reset in this handler.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                ' An empty or non-numeric currency code is optional: the label and error icon are
                ' cleared without cancelling.
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' The _Moeda suffix marks this lookup in frm_Nome before the generic search form opens
            ' for frm_Financeiro_Moedas.
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region


    Private Sub cmb_Tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Tipo.SelectedIndexChanged

        ' Matching uses the combo's exact text. The DT_ENTREGA grid column appears only for
        ' "PEDIDOS" and is hidden for every other type.
        Select Case cmb_Tipo.Text
            Case "PEDIDOS"
                dgv_Detalhamento.Columns("DT_ENTREGA").Visible = True
            Case Else
                dgv_Detalhamento.Columns("DT_ENTREGA").Visible = False
        End Select

        Select Case frm_Importar
            ' For the two invoice callers, the type decides the seller/indicator and job fields.
            ' Quotes and service orders allow a job but not a seller. Orders allow both. Any other
            ' type disables both.
            Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe"
                Select Case cmb_Tipo.Text
                    Case "ORÇAMENTOS", "ORDEM DE SERVIÇO"
                        txt_Vendedor_Indicador_Venda.Enabled = False
                        lbl_Vendedor_Indicador_Venda.Enabled = False
                        lab_Vendedor_Indicador_Venda.Enabled = False
                        btn_Indicador_Venda.Enabled = False
                        txt_Obra.Enabled = True
                        btn_Obra.Enabled = True
                        lab_Obra.Enabled = True
                    Case "PEDIDOS"
                        txt_Vendedor_Indicador_Venda.Enabled = True
                        lbl_Vendedor_Indicador_Venda.Enabled = True
                        lab_Vendedor_Indicador_Venda.Enabled = True
                        btn_Indicador_Venda.Enabled = True
                        txt_Obra.Enabled = True
                        btn_Obra.Enabled = True
                        lab_Obra.Enabled = True
                    ' Only the job fields are cleared here. The seller/indicator text stays in
                    ' place while its controls are disabled.
                    Case Else
                        txt_Vendedor_Indicador_Venda.Enabled = False
                        lbl_Vendedor_Indicador_Venda.Enabled = False
                        lab_Vendedor_Indicador_Venda.Enabled = False
                        btn_Indicador_Venda.Enabled = False
                        txt_Obra.Enabled = False
                        btn_Obra.Enabled = False
                        lab_Obra.Enabled = False
                        txt_Obra.Text = ""
                        lbl_Obra.Text = ""
                End Select
            ' For other callers, the job fields are disabled and cleared, and the seller/indicator
            ' controls keep their current state.
            Case Else
                txt_Obra.Enabled = False
                btn_Obra.Enabled = False
                lab_Obra.Enabled = False
                txt_Obra.Text = ""
                lbl_Obra.Text = ""
        End Select

        ' Partial import is reconsidered only when the grid has rows and
        ' X_Atualiza_Quantidades_Parciais is False. Otherwise the partial-import controls keep
        ' their current state.
        If dgv_Detalhamento.RowCount > 0 AndAlso X_Atualiza_Quantidades_Parciais = False Then

            Select Case frm_Importar
                ' "frm_Notas_Faturamento_NFSe" is not in this list, so for that caller the Case
                ' Else below disables partial import. For example, frm_Notas_Faturamento with
                ' "ORÇAMENTOS" enables partial import, but the NFSe caller with the same type
                ' disables it.
                Case "frm_Notas_Faturamento", "frm_Busca_Pedidos_Pendentes", "frm_Busca_Orcamentos_Pendentes"
                    Select Case cmb_Tipo.Text
                        Case "PEDIDOS", "ORÇAMENTOS"
                            cmb_Importar_Parcial.Enabled = True
                            lab_Importar_Parcial.Enabled = True
                        Case Else
                            cmb_Importar_Parcial.Enabled = False
                            lab_Importar_Parcial.Enabled = False
                    End Select
                Case "frm_NotaFiscal_Entrada"
                    Select Case cmb_Tipo.Text
                        Case "ORDEM DE COMPRA"
                            cmb_Importar_Parcial.Enabled = True
                            lab_Importar_Parcial.Enabled = True
                        Case Else
                            cmb_Importar_Parcial.Enabled = False
                            lab_Importar_Parcial.Enabled = False
                    End Select
                Case "frm_Outras_Notas"
                    Select Case cmb_Tipo.Text
                        Case "NOTAS DE COMPRA", "PEDIDOS"
                            cmb_Importar_Parcial.Enabled = True
                            lab_Importar_Parcial.Enabled = True
                        Case Else
                            cmb_Importar_Parcial.Enabled = False
                            lab_Importar_Parcial.Enabled = False
                    End Select
                Case Else
                    cmb_Importar_Parcial.Enabled = False
                    lab_Importar_Parcial.Enabled = False
            End Select
            ' The simulated Tab moves focus to the next control in tab order, and it happens only
            ' when the partial-import controls were just updated.
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub


End Class
