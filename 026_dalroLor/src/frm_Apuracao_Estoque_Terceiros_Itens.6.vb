' Handles the toolbar buttons and field events of a form that edits a single stock item: a
' product, an exit or entry quantity, a unit value, a total, a date and notes. Button clicks are
' turned into keystrokes sent to the form. Field validators check input and flag problems on the
' main form's shared ErrorProvider. The product check looks the code up in SEL_MATERIAIS through
' an ADO recordset. Quantities and the unit value are copied into ApuracaoEstoqueItem, and each
' time the total box is refilled from that object's Vl_Total rather than computed here. Pressing
' Enter in the notes field can save the item through Gravar.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

#Region "Validações de Botões."

    ''' <summary>
    ''' The click does no editing itself; it sends the key named by Busca_Descricao_Tecla for
    ''' Cd_Editar, wrapped in braces as SendKeys needs for named keys, to whatever control has
    ''' focus.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as btn_Editar: sends the key for Cd_Excluir. Any failure, including one from
    ''' SendKeys, goes to Trata_Erros with the handler's name attached.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the key is sent, so it already names this form when the search key
    ''' is handled.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key for Cd_Imprimir in the same way as the other toolbar buttons.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key for Cd_Salvar; no validation runs in this handler.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key for Cd_Cancelar.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key for Cd_Ajuda.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key for Cd_InfoTab.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key for Cd_Sair.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-history search only when lbl_ID holds a number. Otherwise the click does
    ''' nothing and gives no message. Unlike the other buttons, there is no Try block here.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#Region "Validações de Campos e Links."

    ''' <summary>
    ''' Opens frm_Materiais modally with the current product code preselected, then re-checks
    ''' txt_Produto against whatever that form left in it.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        Try
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name

            ' Codigo_Pesquisado is only set for a numeric code, so a non-numeric entry leaves
            ' whatever value it held before.
            If IsNumeric(txt_Produto.Text) Then
                Codigo_Pesquisado = CType(txt_Produto.Text, Int64)
            End If

            ' Saves the field's current error text, because the modal form can change the field
            ' and the message may need to be put back afterwards.
            txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
            Call CentraMDIFilho_Modal(frm_Materiais)

            ' If the text still equals txt_DescCampo, the old error is restored. If it is a new
            ' numeric code, validation is run by hand; its Cancel result is ignored because a
            ' fresh CancelEventArgs is passed.
            If txt_Produto.Text = txt_DescCampo Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Else
                If IsNumeric(txt_Produto.Text) Then
                    Call txt_Produto_Validating(Me, New CancelEventArgs)
                    txt_Produto.Focus()
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 1)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is passed through Letras, which can replace it, before the box sees
        ' it.
        e.KeyChar = CType(Letras(e.KeyChar, True), Char)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the same material search as btn_Produto.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed product. A numeric entry is matched in SEL_MATERIAIS by material code,
    ''' bar code or identification. Other text opens the material search. On success, the code and
    ''' description are written back into the form.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' An empty field gets an error, but e.Cancel is not set, so focus can still leave the
            ' box.
            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            ElseIf txt_Produto.Text = txt_DescCampo Then
                'Evita consulta desnecessária.
                Exit Sub

            ElseIf IsNumeric(txt_Produto.Text) Then
                Dim TbTemp As Recordset
                Dim SQL As String = ""
                Dim Cd_Filial As String

                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Cd_Filial = Codigo_Filial
                If Not IsNumeric(Cd_Filial) Then Cd_Filial = Codigo_Filial

                ' A client-side cursor is used so that RecordCount gives the real row count tested
                ' below.
                TbTemp = New Recordset
                With TbTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When X_Controlar_Estoque_Servicos is False, service items (X_SERVICO = 0) are
                ' left out. Otherwise both kinds can match.
                If X_Controlar_Estoque_Servicos = False Then
                    ' CD_FILIAL_MATERIAL is either NULL, meaning any branch, or a semicolon list.
                    ' The four tests cover an exact value and the first, middle and last list
                    ' positions. For example, with branch 5, '1;5;9' matches the middle pattern
                    ' '%;5;%', while '1;15' matches none of them.
                    SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI " &
                          "FROM DBO.SEL_MATERIAIS " &
                          "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Cd_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Cd_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial & ";%') " &
                          "ORDER BY CASE WHEN CD_IDENTIFICACAO = '" & txt_Produto.Text & "' THEN CD_MATERIAL END"

                Else
                    SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI " &
                          "FROM DBO.SEL_MATERIAIS " &
                          "WHERE(CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Cd_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Cd_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial & ";%') " &
                          "ORDER BY CASE WHEN CD_IDENTIFICACAO = '" & txt_Produto.Text & "' THEN CD_MATERIAL END"

                End If

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTemp, SQL)
                SQL = ""

                ' No match keeps focus in the field through e.Cancel and shows the error.
                If TbTemp.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The field is overwritten with CD_MATERIAL, so a bar code or identification
                    ' that was typed is replaced by the material code it matched.
                    txt_Produto.Text = CType(TbTemp.Fields("CD_MATERIAL").Value, String)
                    lbl_Produto.Text = CType(TbTemp.Fields("DS_MATERIAL").Value, String)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Call TbTemp.Close()
                TbTemp = Nothing

            Else
                ' For non-numeric text, a search opens on frm_PesqMateriais. If the box comes back
                ' blank or unchanged, the field and description are cleared and the method exits
                ' before Formata_Campos.
                If Not txt_Produto.Text = "" Then
                    Dim Aux As String = txt_Produto.Text
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    If Trim(txt_Produto.Text) = "" Or Aux = txt_Produto.Text Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                Else
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Reached after a found or missing product, or a successful search. It is not reached
            ' after the early exits above.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the material search directly and reformats the fields afterwards.
    ''' txt_Produto_Validating is not called here.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Qtd_Saida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Qtd_Saida.GotFocus
        Call ComFocus(Me, txt_Qtd_Saida, "Quantidade de Saída.", 0)
    End Sub

    Private Sub txt_Qtd_Saida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Qtd_Saida.LostFocus
        Call SemFocus(Me, txt_Qtd_Saida, 1)
    End Sub

    Private Sub txt_Qtd_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Qtd_Saida.KeyPress
        ' Each key goes through NumerosD with the active control's current text, and the character
        ' it returns replaces the one typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Keeps exit and entry mutually exclusive. A positive exit zeroes the entry box, clears both
    ''' errors and stores the exit quantity in ApuracaoEstoqueItem.
    ''' </summary>
    Private Sub txt_Qtd_Saida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Qtd_Saida.Validating
        Try
            ' Blank or non-numeric text becomes 0 and shows an error. Because e.Cancel is never
            ' set, the user can still leave the field.
            If txt_Qtd_Saida.Text = "" Or Not IsNumeric(txt_Qtd_Saida.Text) Or String.IsNullOrEmpty(Trim(txt_Qtd_Saida.Text)) Then
                txt_Qtd_Saida.Text = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Saida, "A Quantidade de Saída é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()
                Exit Sub

            ElseIf txt_Qtd_Saida.Text = 0 And txt_Qtd_Entrada.Text = 0 Then
                txt_Qtd_Saida.Text = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Saida, "A Quantidade de Saída é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()
                Exit Sub

            ElseIf txt_Qtd_Saida.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Saida, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Entrada, "", ErrorIconAlignment.MiddleLeft)
                ' Only the entry textbox is reset here. This handler does not touch
                ' ApuracaoEstoqueItem.Qtd_Entrada.
                txt_Qtd_Entrada.Text = 0
                ApuracaoEstoqueItem.Qtd_Saida = CType(txt_Qtd_Saida.Text, Decimal)

            End If

            ' The total comes from ApuracaoEstoqueItem.Vl_Total after the quantity is stored. It
            ' is not computed in this form.
            ed_Vl_Total.Text = ApuracaoEstoqueItem.Vl_Total

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Qtd_Entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Qtd_Entrada.GotFocus
        Call ComFocus(Me, txt_Qtd_Entrada, "Quantidade de Entrada.", 0)
    End Sub

    Private Sub txt_Qtd_Entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Qtd_Entrada.LostFocus
        Call SemFocus(Me, txt_Qtd_Entrada, 1)
    End Sub

    Private Sub txt_Qtd_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Qtd_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Mirrors txt_Qtd_Saida_Validating with the roles swapped. A positive entry zeroes the exit
    ''' box and stores Qtd_Entrada.
    ''' </summary>
    Private Sub txt_Qtd_Entrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Qtd_Entrada.Validating
        Try
            If txt_Qtd_Entrada.Text = "" Or Not IsNumeric(txt_Qtd_Entrada.Text) Or String.IsNullOrEmpty(Trim(txt_Qtd_Entrada.Text)) Then
                txt_Qtd_Entrada.Text = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Entrada, "A Quantidade de Entrada é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()
                Exit Sub

            ElseIf txt_Qtd_Entrada.Text = 0 And txt_Qtd_Saida.Text = 0 Then
                txt_Qtd_Saida.Text = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Entrada, "A Quantidade de Entrada é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()
                Exit Sub

            ElseIf txt_Qtd_Entrada.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Saida, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Qtd_Entrada, "", ErrorIconAlignment.MiddleLeft)
                ' Only the exit textbox is reset. ApuracaoEstoqueItem.Qtd_Saida is not changed
                ' here.
                txt_Qtd_Saida.Text = 0
                ApuracaoEstoqueItem.Qtd_Entrada = CType(txt_Qtd_Entrada.Text, Decimal)

            End If

            ed_Vl_Total.Text = ApuracaoEstoqueItem.Vl_Total

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vl_Unitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Unitario.GotFocus
        Call ComFocus(Me, txt_Vl_Unitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_Vl_Unitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Unitario.LostFocus
        Call SemFocus(Me, txt_Vl_Unitario, 1)
    End Sub

    Private Sub txt_Vl_Unitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Unitario.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' A blank or zero unit value is reset to 0 and flagged. Any other value is stored in
    ''' ApuracaoEstoqueItem and the total is read back. Text that cannot convert to Double throws
    ''' and ends in Trata_Erros.
    ''' </summary>
    Private Sub txt_Vl_Unitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Unitario.Validating
        Try
            If String.IsNullOrEmpty(Trim(txt_Vl_Unitario.Text)) Then
                txt_Vl_Unitario.Text = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Unitario, "O Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()

            ElseIf CType(txt_Vl_Unitario.Text, Double) = 0 Then
                txt_Vl_Unitario.Text = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Unitario, "O Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()

            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Unitario, "", ErrorIconAlignment.MiddleLeft)
                ' For example, with an exit quantity of 3 already stored, entering 2,50 here
                ' refreshes the total box with whatever ApuracaoEstoqueItem.Vl_Total returns for
                ' those values.
                ApuracaoEstoqueItem.Vl_Unitario = CType(txt_Vl_Unitario.Text, Decimal)
                ed_Vl_Total.Text = ApuracaoEstoqueItem.Vl_Total
                Call Formata_Campos()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Vl_Total_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Vl_Total.GotFocus
        Call ComFocus(Me, ed_Vl_Total, "Valor Total.", 0)
    End Sub

    Private Sub ed_Vl_Total_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Vl_Total.LostFocus
        Call SemFocus(Me, ed_Vl_Total, 1)
    End Sub

    Private Sub ed_Vl_Total_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Vl_Total.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_Vl_Total_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Vl_Total.Validating
        ' Any hand-typed total is discarded on leaving the field and replaced by the object's
        ' Vl_Total.
        ed_Vl_Total.Text = ApuracaoEstoqueItem.Vl_Total
        Call Formata_Campos()
    End Sub

    Private Sub txt_Data_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Data.GotFocus
        Call ComFocus(Me, txt_Data, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_Data_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Data.LostFocus
        Call SemFocus(Me, txt_Data, 1)
    End Sub

    Private Sub txt_Data_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Data.KeyPress
        ' Uses Numeros, not NumerosD, for this field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date shows an error but still lets focus leave. Text that Format_Data rejects
    ''' cancels validation and keeps focus in the field. Whitespace-only text falls through both
    ''' branches unchecked.
    ''' </summary>
    Private Sub txt_Data_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Data.Validating
        Try
            If txt_Data.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "Data de Lançamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            ElseIf Not Trim(txt_Data.Text) = "" Then
                If Not Format_Data(txt_Data, txt_Data.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Key combinations with Ctrl are ignored here, so Ctrl+Enter is not treated as a save.
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                ' Enter is suppressed so the key is not passed on to the box.
                e.SuppressKeyPress = True

                ' When ed_Item does not hold a number, Gravar(0) runs without asking. If ed_Item
                ' still has no number afterwards, the handler stops there.
                If Not IsNumeric(ed_Item.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(ed_Item.Text) Then
                        Exit Sub
                    End If
                Else
                    ' For an existing item, saving requires the X_ALTERAR permission and
                    ' btn_Editar being disabled. The prompt defaults to No, so pressing Enter
                    ' again does not confirm it.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
