' Handles the input fields and buttons of the fractioning entry form that deal with the total
' cost, the warehouse and the output item, and picks a default warehouse. Keystrokes are filtered
' through Funcoes. The Validating handlers look codes up with ADODB recordsets on CnBanco. They
' then set or clear an error icon through Provider_Erro, and they cancel validation when a code is
' not found. The search buttons set frm_Nome before opening the shared search form, and the suffix
' added to it is the only thing that tells the warehouse search from the output-item search. After
' a multiple deletion, the grid, the current item, the totals and the new-entry state are
' refreshed in that order.
Imports Mivorio.Empresarial.Repositorio.Materiais

Imports ADODB

Partial Public Class frm_Fracionamento_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlCustoTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCustoTotal.KeyPress
        ' The filter gets the typed key code and the text already in the active control, and the
        ' code it returns replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlCustoTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCustoTotal.Validating
        Try

            ' When the text equals txt_DescCampo, the field is neither formatted nor checked.
            If txt_VlCustoTotal.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' If the formatted text cannot convert, CDbl throws and the Catch reports it; a value
            ' of zero or less leaves any existing error icon in place.
            If CDbl(txt_VlCustoTotal.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlCustoTotal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_ID holds a numeric value.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Unlike the cost field, this filter gets only the key code and not the current text.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty code shows the required-field error and clears the description, but
            ' e.Cancel is not set, so focus can still leave the field.
            If txt_Almoxarifado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If

            If txt_Almoxarifado.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text clears the description and the error icon without querying the
            ' database.
            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                ' DoEvents lets the status message paint before the blocking query runs.
                Application.DoEvents()
                Dim rst As New Recordset
                Dim stSQL As String = ""
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is limited to the current Codigo_Empresa and Codigo_Filial, so a
                    ' code that exists only for another branch is reported as not found.
                    stSQL = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, stSQL)
                    stSQL = String.Empty
                    Try

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until a code that exists is entered.
                        e.Cancel = True
                    Else
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                        ' The recordset is closed here even when reading the field throws.
                        Fechar_Recordset(rst)
                    End Try
                End With
                rst = Nothing
            Else
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The "_Almoxarifado" suffix separates this call from the output-item search, which
            ' opens the same three-column form.
            frm_Nome = Me.Name & "_Almoxarifado"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Deletion is done by sending the key mapped to Cd_Excluir, so it runs through
            ' whatever handles that key on the form.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            ' These refresh calls run once the multiple-deletion call returns: the grid is
            ' reloaded first, then the current item and the totals, and Novo(2) runs last.
            Carrega_Grid_Itens()
            Atualiza_Item()
            Carrega_Totais_Itens()
            Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Saida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto_Saida.GotFocus
        Call ComFocus(Me, txt_Produto_Saida, "Código do Item de Saída.", 0)
    End Sub

    Private Sub txt_Produto_Saida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto_Saida.LostFocus
        Call SemFocus(Me, txt_Produto_Saida, 1)
    End Sub

    Private Sub txt_Produto_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Saida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Produto_Saida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto_Saida.Validating
        Try
            ' Non-numeric text clears the description and the error icon without a lookup.
            If IsNumeric(txt_Produto_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()
                Dim rst As New Recordset
                Dim stSQL As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The item is looked up within the fractioning whose number is in ed_Entrada;
                    ' Val gives 0 for non-numeric text there, so no matching fractioning is found.
                    stSQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA WHERE (CD_ITEM = " & _
                            txt_Produto_Saida.Text & " AND CD_FRACIONAMENTO =  " & Val(ed_Entrada.Text) & " )"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, stSQL)
                    stSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Saida, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The field is rewritten with the stored CD_ITEM, and the label shows the
                        ' material code and description, e.g. "15 - ..." for material 15.
                        txt_Produto_Saida.Text = .Fields("CD_ITEM").Value
                        lbl_Produto_Saida.Text = .Fields("CD_MATERIAL").Value & " - " & .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst = Nothing
            Else
                lbl_Produto_Saida.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Formatting runs after both branches, but it is skipped if an exception is thrown
            ' earlier.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Saida_Click(sender As Object, e As EventArgs) Handles btn_Produto_Saida.Click
        Try
            frm_Nome = Me.Name & "_Produto_Saida"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the warehouse for the material in txt_Produto. The repository's default for that
    ''' material comes first, then Cod_Almoxarifado_Padrao when it is numeric, then 0. For example,
    ''' a repository result of 0 and Cod_Almoxarifado_Padrao "3" give 3.
    ''' </summary>
    Private Function ObterCodigoAlmoxarifadoPadrao() As Integer

        ' When the product text is not numeric, 0 is passed as the material code; the second
        ' argument is always 0.
        Dim AlmoxarifadoMaterial = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(CInt(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0)), 0,
            Codigo_Empresa, Codigo_Filial)

        ' Only a positive repository result is used; zero or a negative value falls through to the
        ' global default.
        If AlmoxarifadoMaterial > 0 Then
            Return AlmoxarifadoMaterial
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            Return CInt(Cod_Almoxarifado_Padrao)
        End If

        Return 0

    End Function

End Class
