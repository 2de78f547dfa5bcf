' Handles the unit-of-conversion, lot and warehouse fields on this order form, along with two
' permission checks tied to the order's situation. Each field's KeyPress handler passes every
' typed character through Numeros. The lot and warehouse fields open a lookup when the
' Cd_Campo_Pesq key is pressed. Before each Centra_Pesquisa call the shared frm_Nome is set to a
' key built from the form name, and that key differs per lookup. Changing the unit, by typing or
' through the lookup button, ends in Conversao_Unidade so the converted labels are recalculated.
Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits System.Windows.Forms.Form

    Private Sub txt_Unidade_Conversao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Conversao.KeyPress
        ' The key's character code is passed to Numeros, and the typed character is replaced with
        ' the code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Unidade_Conversao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_Conversao.Validating
        Try
            ' When the text equals txt_DescCampo, validation stops here, leaving the labels, the
            ' factor and the error icon as they were.
            If txt_Unidade_Conversao.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text reaches the query, so the code can be appended to the SQL as a
            ' number literal; any other text, including empty, goes to the reset branch.
            If IsNumeric(txt_Unidade_Conversao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Unidade As New ADODB.Recordset
                Dim StSql As String = ""
                With Rst_Unidade
                    .ActiveConnection = CnBanco
                    ' A client-side ADO cursor makes RecordCount hold the real row count; a
                    ' server-side cursor can report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    StSql = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & txt_Unidade_Conversao.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Unidade, StSql)
                    Try
                    StSql = String.Empty
                    ' With zero rows the field shows an error icon, and e.Cancel = True keeps
                    ' focus in it until the code is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description goes to the label, and passing empty text to
                        ' Provider_Erro clears any earlier error icon.
                        lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
                        Conversao_Unidade()
                    End If
                    Finally
                        ' The recordset is closed whether or not the branch above throws.
                        Fechar_Recordset(Rst_Unidade)
                    End Try
                End With
                Rst_Unidade = Nothing
            Else
                ' For non-numeric input the factor and both converted labels are set to 0 before
                ' Conversao_Unidade runs, so the recalculation starts from zero values.
                Nr_Fator_Conversao = 0
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_Unidade_Conversao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
                Conversao_Unidade()
            End If
        Catch ex As Exception
            ' Errors are only reported; e.Cancel is not set in this path, so focus can leave the
            ' field.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Unidade_Conversao_Click(sender As Object, e As EventArgs) Handles btn_Unidade_Conversao.Click
        Try
            ' The "_Unidade" suffix on frm_Nome is what sets this lookup apart from the warehouse
            ' lookup, which uses the same search form. Conversao_Unidade runs after
            ' Centra_Pesquisa returns.
            frm_Nome = Me.Name & "_Unidade"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
            Conversao_Unidade()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Function ValidarEdicaoPermissaoSituacao(ByVal acao As String) As Boolean
        ' Returns False only when the permission check on the order's situation passes and items
        ' already exist for this order in TBL_ORDEM_SERVICO_MATERIA_PRIMA. In that case the order
        ' is reloaded through Localizar with Codigo_Pesquisado = 1. Otherwise it returns True.
        If ValidarEdicaoInclusaoPermissoes(BuscarCodigoSituacaoOrdemServico(ed_Ordem.Text), acao) AndAlso VerificarExisteItemLancado(ed_Ordem.Text, "CD_ORDEM", "TBL_ORDEM_SERVICO_MATERIA_PRIMA") Then
            Codigo_Pesquisado = 1
            Localizar()
            Return False
        End If
        Return True
    End Function
    Private Function ValidarGravacaoPermissaoSituacao(ByVal acao As String) As Boolean
        ' Unlike the edit check above, the permission result is returned unchanged, with no item
        ' lookup and no reload.
        Return ValidarEdicaoInclusaoPermissoes(BuscarCodigoSituacaoOrdemServico(ed_Ordem.Text), acao)
    End Function
    Private Sub txtLote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtLote_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLote.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnLote_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click
        Try
            ' Here frm_Nome is the plain form name, while the unit and warehouse lookups append a
            ' suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLotes, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtAlmoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAlmoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtAlmoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAlmoxarifado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnAlmoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnAlmoxarifado_Click(sender As Object, e As EventArgs) Handles btnAlmoxarifado.Click
        Try
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtLote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLote.Validating
        Try

            ' The error icon is cleared only when the lookup returns True; e.Cancel is never set
            ' here, so focus may always leave the field.
            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtLote.Text, "TBL_LOTES", lbl_Lote, txtLote, "DS_LOTE", "CD_LOTE", "", False, False) = True Then
                Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtAlmoxarifado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAlmoxarifado.Validating
        Try

            ' Same pattern as the lot field, applied to the warehouse table and its code and
            ' description columns.
            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text, "TBL_MATERIAIS_ALMOXARIFADO", lbl_Almoxarifado, txtAlmoxarifado, "DS_ALMOXARIFADO", "CD_ALMOXARIFADO", "", False, False) = True Then
                Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
