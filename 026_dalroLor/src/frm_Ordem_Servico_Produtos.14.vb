' Covers part of a service-order product form. It saves one agenda appointment per order, product
' and item, turns a unit price typed in a currency into the item's unit value, and handles the
' warehouse and lot fields: numeric key filtering, lookup dialogs and description checks. The
' agenda save runs a parameterized ADODB query on order, product and item. It adds a row when
' nothing matches, fills the row from this form and from whichever service-order form holds a
' client, then calls Update. For warehouse and lot, the search key and the button share one path,
' which sets frm_Nome and then calls Centra_Pesquisa.
Imports ADODB
Imports dalroLor.Financeiro.Moedas

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the record is updated. Cod_Produto is only checked for being
    ''' numeric; the lookup and the saved product both come from txt_Produto.Text.
    ''' </summary>
    Private Function Gravar_Anotacao_Agenda_Produto_Individual(Cod_Produto As String) As Boolean
        Dim BSucesso As Boolean = False

        ' Input such as "" or "AB1" returns False before any status text or database work.
        If IsNumeric(Cod_Produto) = False Then
            Return BSucesso
        End If

        Dim RsPesq As New Recordset
        Dim CmdPesq As New ADODB.Command
        Dim StrSql As String = String.Empty

        Try
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação Agenda Individual por Produto."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With RsPesq
                CmdPesq.ActiveConnection = ConexaoBD.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The question marks are positional, so the three parameters below must be
                ' appended in this exact order: order, product, item.
                StrSql = "SELECT * FROM DBO.TBL_AGENDA_COMPROMISSOS WHERE (CD_ORDEM_SERVICO = ? AND (CD_MATERIAL = ?) AND (CD_ITEM = ?))"
                CmdPesq.CommandText = StrSql
                CmdPesq.CommandType = CommandTypeEnum.adCmdText
                CmdPesq.Parameters.Append(CmdPesq.CreateParameter("CD_ORDEM_SERVICO", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, ed_Ordem.Text))
                CmdPesq.Parameters.Append(CmdPesq.CreateParameter("CD_MATERIAL", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, txt_Produto.Text))
                CmdPesq.Parameters.Append(CmdPesq.CreateParameter("CD_ITEM", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, ed_Item.Text))
                ' A client-side cursor makes RecordCount the real number of matching rows, which
                ' the insert-or-update choice below depends on.
                .Open(CmdPesq, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                StrSql = String.Empty

                ' When no row matches, a new one is added, and CD_USUARIO is set only at creation.
                ' CD_USUARIOAT, the next field, is rewritten on every save.
                If .RecordCount = 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' The full service-order form takes priority; the simplified form is used only
                ' when the full form's client is blank. If both are blank, the subject holds only
                ' the order number and CD_ENTIDADE gets the technician code instead.
                If Trim(frm_Ordem_Servico.txt_Cliente.Text) <> "" Or Trim(frm_Ordem_Servico_Simplificado.txt_Cliente.Text) <> "" Then

                    If Trim(frm_Ordem_Servico.txt_Cliente.Text) <> "" Then
                        .Fields("DS_ASSUNTO").Value = "Ordem de Serviço Nr.: " & ed_Ordem.Text & " Cliente: " & frm_Ordem_Servico.txt_Cliente.Text & " " & frm_Ordem_Servico.txt_Cliente_Digitado.Text

                        ' A client code that is not numeric is stored as DBNull rather than as
                        ' text.
                        If IsNumeric(frm_Ordem_Servico.txt_Cliente.Text) Then
                            .Fields("CD_ENTIDADE").Value = frm_Ordem_Servico.txt_Cliente.Text
                        Else
                            .Fields("CD_ENTIDADE").Value = DBNull.Value
                        End If

                    ElseIf Trim(frm_Ordem_Servico_Simplificado.txt_Cliente.Text) <> "" Then
                        .Fields("DS_ASSUNTO").Value = "Ordem de Serviço Nr.: " & ed_Ordem.Text & " Cliente: " & frm_Ordem_Servico_Simplificado.txt_Cliente.Text & " " & frm_Ordem_Servico_Simplificado.txt_Cliente_Digitado.Text

                        If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Cliente.Text) Then
                            .Fields("CD_ENTIDADE").Value = frm_Ordem_Servico_Simplificado.txt_Cliente.Text
                        Else
                            .Fields("CD_ENTIDADE").Value = DBNull.Value
                        End If

                    End If

                Else
                    .Fields("DS_ASSUNTO").Value = "Ordem de Serviço Nr.: " & ed_Ordem.Text
                    .Fields("CD_ENTIDADE").Value = txt_Tecnico.Text
                End If

                ' The appointment has no real time span: both start and end are midnight on the
                ' delivery date.
                .Fields("DS_LOCAL").Value = "NAO MENCIONADO"
                .Fields("DT_COMPROMISSO").Value = txt_DtEntrega.Text
                .Fields("HR_INICIAL").Value = "00:00:00"
                .Fields("HR_FINAL").Value = "00:00:00"
                .Fields("X_CONFIDENCIAL").Value = False
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("CD_USUARIO_COMPROMISSO").Value = Codigo_Usuario

                ' A blank or non-numeric department is saved as DBNull.
                If IsNumeric(txt_Departamento.Text) Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If

                ' The same txt_DtEntrega value fills both DT_COMPROMISSO and the "Emissão" part of
                ' this note.
                .Fields("DS_OBS").Value = "Referente a Ordem de Serviço Nr.: " & ed_Ordem.Text & " Emissão : " & txt_DtEntrega.Text & " Produto: " & txt_Produto.Text & " " & lbl_Produto.Text
                .Fields("CD_ORDEM_SERVICO").Value = ed_Ordem.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                ' The success flag is set only after Update returns, so an exception raised by
                ' Update leaves the result False.
                BSucesso = True
                .Close()
            End With

            RsPesq = Nothing

        Catch Exc As Exception
            ' If the recordset is still open, pending edits are cancelled first, so a half-filled
            ' AddNew row is discarded before the error is reported and False is returned.
            If RsPesq.State = ObjectStateEnum.adStateOpen Then
                RsPesq.CancelUpdate()
                RsPesq.Close()
            End If
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

        Return BSucesso
    End Function

    Private Sub txt_Vl_Unitario_Moeda_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Vl_Unitario_Moeda.GotFocus
        Call ComFocus(Me, txt_Vl_Unitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_Vl_Unitario_Moeda_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Vl_Unitario_Moeda.KeyPress
        ' The typed character is replaced by what Numerosd returns for the key code and the
        ' control's current text.
        e.KeyChar = Convert.ToChar(Numerosd(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_Vl_Unitario_Moeda_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Vl_Unitario_Moeda.LostFocus
        Call SemFocus(Me, txt_Vl_Unitario_Moeda, 1)
    End Sub

    Private Sub txt_Vl_Unitario_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Unitario_Moeda.Validating
        Try
            ' Nothing is converted or formatted when the field still holds the txt_DescCampo text.
            If txt_Vl_Unitario_Moeda.Text = txt_DescCampo Then Exit Sub

            ' Numeric text goes through Double to Decimal, is passed to
            ' MoedaCliente.CalcularValorUnitarioItem, and the result becomes the item's unit
            ' value; the error mark is then cleared. Non-numeric text leaves txt_VlUnitario and
            ' the error mark unchanged.
            If IsNumeric(txt_Vl_Unitario_Moeda.Text) Then
                txt_VlUnitario.Text = MoedaCliente.CalcularValorUnitarioItem(CDec(CDbl(txt_Vl_Unitario_Moeda.Text)))
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Unitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Formata_Campos runs whether or not the conversion happened.
            Call Formata_Campos()

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtAlmoxarifado_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtAlmoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtAlmoxarifado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlmoxarifado.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnAlmoxarifado_Click(sender, e)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnAlmoxarifado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlmoxarifado.Click
        Try
            ' The "_Almoxarifado" suffix gives this lookup a frm_Nome value that differs from the
            ' plain form name set by btnLote_Click.
            frm_Nome = Me.Name & "_Almoxarifado"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtLote_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLote.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the lot search, the same as the lot button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnLote_Click(sender, e)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLote.Click
        Try
            ' frm_Nome is set to the form name alone before the lot search form is opened.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLotes, "", False, False)

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtLote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLote.Validating
        Try
            ' The code is looked up in TBL_LOTES using CD_LOTE as key and DS_LOTE as description,
            ' with lbl_Lote passed along. The error mark is cleared only when the lookup returns
            ' True; on False the field keeps any existing mark and e.Cancel is never set.
            If BuscaNomePesquisaSecundaria(txtLote.Text, "TBL_LOTES", lbl_Lote, txtLote, "DS_LOTE", "CD_LOTE", "", False, False) = True Then Call Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtAlmoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAlmoxarifado.Validating
        Try
            ' The same lookup as for lots, run against TBL_MATERIAIS_ALMOXARIFADO with
            ' CD_ALMOXARIFADO and DS_ALMOXARIFADO. The error mark is cleared only on a True
            ' result.
            If BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text, "TBL_MATERIAIS_ALMOXARIFADO", lbl_Almoxarifado, txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", False, False) = True Then Call Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
