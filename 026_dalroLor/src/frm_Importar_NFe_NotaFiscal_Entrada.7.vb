' Handles the lookup fields of the NF-e entry import form: item type, sub-group, purchase order,
' and the out-of-state and in-state natures (CME). Each text box follows the same cycle. GotFocus
' and LostFocus hand it to ComFocus and SemFocus, and KeyPress rewrites the typed character
' through Numeros. The Cd_Campo_Pesq key runs the matching button handler, which sets frm_Nome and
' calls Centra_Pesquisa. Validating queries CnBanco through a client-side ADODB recordset to fill
' the description label, setting an error on frm_Principal.ErrorProvider and cancelling when
' nothing matches. The purchase-order box also keeps _listaCodigosOrdensCompra, shows or hides the
' partial-import combo, and chains into the carteira and payment-form validators; the combo in
' turn decides whether dgv_Produtos' NR_QUANTIDADE column is editable.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region " Campos e Botões - Materiais "

    ''' <summary>
    ''' Passes this field's help text and a final argument of 0 to ComFocus; the sub-group and
    ''' purchase-order boxes pass 1 instead.
    ''' </summary>
    Private Sub txt_Tipo_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.GotFocus
        ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub

    Private Sub txt_Tipo_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.LostFocus
        SemFocus(Me, txt_Tipo_Item, 1)
    End Sub

    ''' <summary>
    ''' Only the Cd_Campo_Pesq key reacts. The KeyEventArgs is handed on as the click handler's
    ''' EventArgs, and btn_Tipo_Item_Click never reads it.
    ''' </summary>
    Private Sub txt_Tipo_Item_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tipo_Item_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Item_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        ' Every typed character is replaced by the character whose code Numeros returns for the
        ' original code, so whatever Numeros maps a key to is what reaches the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Item_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Item.Validating
        Dim Tabela As ADODB.Recordset
        Dim Tb As ADODB.Recordset
        Dim Complemento As String

        Try
            ' When the box holds the same text as txt_DescCampo, the lookup is skipped entirely,
            ' leaving the label and the error state as they were.
            If txt_Tipo_Item.Text = txt_DescCampo Then Exit Sub

            ' Only a numeric entry is looked up. Empty or non-numeric text goes to the Else
            ' branch, which blanks the description and clears the error without cancelling, so
            ' such text never blocks leaving the field.
            If IsNumeric(txt_Tipo_Item.Text) Then
                ' The status text is set first, and DoEvents lets the form repaint it before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                System.Windows.Forms.Application.DoEvents()

                Tabela = New ADODB.Recordset
                ' Tb refers to the same recordset object as Tabela. Tabela is what gets passed to
                ' Abrir_RecordSet, and Tb is what the results are read through and closed by.
                Tb = Tabela
                With Tb
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO's RecordCount reflect the fetched rows. A
                    ' server cursor may report -1, which would not match the zero test below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The code is embedded as a quoted text literal here, whereas the sub-group, order
                ' and CME lookups append it unquoted as a number.
                Complemento = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" + txt_Tipo_Item.Text + "'"

                ' Abrir_RecordSet receives this handler's name and the form name alongside the
                ' recordset and the SQL text.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Complemento)
                Complemento = String.Empty

                Try
                    ' Comparing the Integer RecordCount with Nothing means comparing it with 0. An
                    ' empty result therefore shows the message and sets e.Cancel, which keeps
                    ' focus in the box.
                    If Tb.RecordCount = Nothing Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's DS_TIPOITEM is shown. Calling Provider_Erro with an
                        ' empty message is how a previous error on this box is removed.
                        lbl_Tipo_Item.Text = Tb.Fields("DS_TIPOITEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    ' The Finally closes the recordset even when reading the field throws; the
                    ' exception then continues to the outer Catch.
                    If Tb.State <> ADODB.ObjectStateEnum.adStateClosed Then Tb.Close()
                End Try
                Tabela = Nothing
                Tb = Nothing
            Else
                lbl_Tipo_Item.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Exceptions are reported to Trata_Erros with the message and the handler name, then
            ' swallowed, so an exception alone never sets e.Cancel.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tipo_Item.Click
        Try
            ' frm_Nome is assigned this form's plain Name before the search form opens. The CME
            ' and multi-order buttons assign suffixed variants instead.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ' Same focus handling as the item-type box, but ComFocus gets 1 as its final argument.
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Dim Tabela As ADODB.Recordset
        Dim Tb As ADODB.Recordset
        Dim Complemento As String

        Try
            ' Same cycle as the item-type lookup: skip on txt_DescCampo, query only numeric text,
            ' and otherwise clear the label and error.
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Grupo."
                System.Windows.Forms.Application.DoEvents()

                Tabela = New ADODB.Recordset
                Tb = Tabela
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Unlike the item-type query, CD_SUBGRUPO is compared with the unquoted text. The
                ' query also returns CD_SUBGRUPO, though only DS_SUBGRUPO is read.
                Complemento = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Complemento)
                Complemento = String.Empty

                Try
                    ' Zero rows flags the box with its own sub-group message and cancels
                    ' validation.
                    If Tb.RecordCount = Nothing Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = Tb.Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Tb.State <> ADODB.ObjectStateEnum.adStateClosed Then Tb.Close()
                End Try
                Tabela = Nothing
                Tb = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_SubGrupo.Click
        Try
            ' The plain form Name goes into frm_Nome here, as in the item-type button.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Campos e Botões - Compras "

    Private Sub txt_Ordem_Compra_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Compra.GotFocus
        ComFocus(Me, txt_Ordem_Compra, "Código da Ordem de Compra.", 1)
    End Sub

    Private Sub txt_Ordem_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Compra.LostFocus
        SemFocus(Me, txt_Ordem_Compra, 1)
    End Sub

    Private Sub txt_Ordem_Compra_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Compra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Compra_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Compra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Ordem_Compra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ordem_Compra_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Compra.Validating
        Dim Tabela As ADODB.Recordset
        Dim Tb As ADODB.Recordset
        Dim Complemento As String

        Try
            ' The txt_DescCampo check comes before the split, so that text never alters
            ' _listaCodigosOrdensCompra.
            If txt_Ordem_Compra.Text = txt_DescCampo Then Exit Sub

            ' Any non-empty text is split on ';' into integer codes; for example, '12;15;' gives
            ' [12, 15]. A piece CInt cannot convert throws into the outer Catch, so the list is
            ' only replaced after every piece converts.
            If Not String.IsNullOrEmpty(txt_Ordem_Compra.Text) Then
                _listaCodigosOrdensCompra = txt_Ordem_Compra.Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(x)).ToList()
            End If

            ' A single code such as '12' passes IsNumeric and is looked up. A list such as '12;15'
            ' fails it and takes the Else branch, which hides the combo and blanks the label but
            ' keeps the list built above.
            If IsNumeric(txt_Ordem_Compra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Compra."
                System.Windows.Forms.Application.DoEvents()

                Tabela = New ADODB.Recordset
                Tb = Tabela
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Complemento = ""
                ' With X_Somente_OC_Autorizada set, code 12 yields 'CD_ORDEM_COMPRA = 12 AND
                ' (CD_USUARIO_AUTORIZOU IS NOT NULL)'. An order with no authorizing user is then
                ' reported as not found.
                Dim condicao As String = "CD_ORDEM_COMPRA = " & txt_Ordem_Compra.Text
                If X_Somente_OC_Autorizada Then condicao = condicao & " AND (CD_USUARIO_AUTORIZOU IS NOT NULL)"
                ' The query reads the entity, payment form, carteira code and emission date from
                ' SEL_COMPRAS_ORDEM_COMPRA, and all four are used below.
                Complemento = "SELECT CD_ORDEM_COMPRA, DS_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, DT_EMISSAO FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE " & condicao

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Complemento)
                Complemento = String.Empty

                Try
                    ' When no order matches, the error is shown and validation is cancelled. The
                    ' partial-import combo is also reset to index 0 and hidden with its label, and
                    ' the code list is emptied so no stale code remains.
                    If Tb.RecordCount = Nothing Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        cmb_Importar_Parcial.SelectedIndex = 0
                        cmb_Importar_Parcial.Visible = False
                        lab_Importar_Parcial.Visible = False
                        _listaCodigosOrdensCompra.Clear()
                    Else
                        ' The partial-import choice is offered only when
                        ' X_Validar_Quantidade_Importar_XML_Ordem_Compra is False. When it is
                        ' True, the combo keeps whatever visibility it already had.
                        If X_Validar_Quantidade_Importar_XML_Ordem_Compra = False Then
                            cmb_Importar_Parcial.SelectedIndex = 0
                            cmb_Importar_Parcial.Visible = True
                            lab_Importar_Parcial.Visible = True
                        End If
                        ' The label ends up as the entity name, two spaces, then DT_EMISSAO
                        ' formatted dd/MM/yyyy. A null date makes CDate throw, which passes
                        ' through the Finally to the outer Catch.
                        lbl_Ordem_Compra.Text = Tb.Fields("DS_ENTIDADE").Value
                        lbl_Ordem_Compra.Text = lbl_Ordem_Compra.Text & "  " & Format(CDate(Tb.Fields("DT_EMISSAO").Value), "dd/MM/yyyy")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "", ErrorIconAlignment.MiddleLeft)

                        ' The order's carteira and payment-form codes are copied into their boxes,
                        ' and each validator is run directly with a new CancelEventArgs. Those
                        ' Cancel results are never read, so a rejected carteira or payment form
                        ' does not cancel this order's validation.
                        txt_Carteira.Text = Tb.Fields("CD_CARTEIRA").Value
                        Dim e0 As New CancelEventArgs
                        txt_Carteira_Validating(Me, e0)
                        Dim e1 As New CancelEventArgs
                        txt_FrPagto.Text = Tb.Fields("CD_FORMA_PAGAMENTO").Value
                        txt_FrPagto_Validating(Me, e1)
                    End If
                Finally
                    ' Closing here also covers a throw from CDate or from either chained
                    ' validator.
                    If Tb.State <> ADODB.ObjectStateEnum.adStateClosed Then Tb.Close()
                End Try
                Tabela = Nothing
                Tb = Nothing
            Else
                ' Empty or multi-code text ends here: the combo is reset and hidden, the label
                ' cleared and the error removed, without cancelling.
                cmb_Importar_Parcial.SelectedIndex = 0
                cmb_Importar_Parcial.Visible = False
                lab_Importar_Parcial.Visible = False
                lbl_Ordem_Compra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ordem_Compra_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ordem_Compra.Click
        Try
            frm_Nome = Name

            ' With X_Permitir_Importar_Multiplas_Ordens set, frm_Nome becomes the form Name
            ' followed by '_Multi' rather than the plain Name.
            If X_Permitir_Importar_Multiplas_Ordens Then
                frm_Nome = frm_Nome & "_Multi"
            End If

            Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)

            ' After Centra_Pesquisa returns, the combo is shown or hidden from whatever text the
            ' box now holds, by the same rules the Validating handler applies.
            If IsNumeric(txt_Ordem_Compra.Text) Then
                If X_Validar_Quantidade_Importar_XML_Ordem_Compra = False Then
                    cmb_Importar_Parcial.SelectedIndex = 0
                    cmb_Importar_Parcial.Visible = True
                    lab_Importar_Parcial.Visible = True
                End If
            Else
                cmb_Importar_Parcial.SelectedIndex = 0
                cmb_Importar_Parcial.Visible = False
                lab_Importar_Parcial.Visible = False
            End If

            ' A ';' in the text rebuilds the list; for example, '7;9' gives [7, 9]. The Validating
            ' call below repeats the split for any non-empty text anyway.
            If txt_Ordem_Compra.Text.Contains(";") Then
                _listaCodigosOrdensCompra = txt_Ordem_Compra.Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(x)).ToList()
            End If

            ' Validation is run directly with a throwaway CancelEventArgs. The label and the
            ' dependent fields refresh at once, and a not-found result shows the error without
            ' holding focus.
            Dim e0 As New CancelEventArgs
            txt_Ordem_Compra_Validating(Me, e0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Campos e Botões - CMEs "

    Private Sub cmb_Importar_Parcial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Importar_Parcial.SelectedIndexChanged
        Try
            ' NR_QUANTIDADE in dgv_Produtos is editable only while the order box holds a single
            ' numeric code. A list such as '12;15', or empty text, makes it read-only.
            If IsNumeric(txt_Ordem_Compra.Text) Then
                dgv_Produtos.Columns("NR_QUANTIDADE").ReadOnly = False
            Else
                dgv_Produtos.Columns("NR_QUANTIDADE").ReadOnly = True
            End If
            ' The combo's error is cleared only while the combo is visible and its text is not
            ' '-'. Choosing '-' leaves any existing error in place.
            If cmb_Importar_Parcial.Visible = True Then
                If Not cmb_Importar_Parcial.Text.Equals("-") Then
                    Provider_Erro(frm_Principal.ErrorProvider, cmb_Importar_Parcial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Focus returns to the product grid after every selection change, including the resets
            ' done by the order handlers.
            dgv_Produtos.Select()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.GotFocus
        ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)
    End Sub

    Private Sub txt_CME_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.LostFocus
        SemFocus(Me, txt_CME_FUF, 1)
    End Sub

    Private Sub txt_CME_FUF_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_FUF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_FUF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_FUF_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_FUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_FUF_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_FUF.Validating
        Dim Tabela As ADODB.Recordset
        Dim Tb As ADODB.Recordset
        Dim Complemento As String

        Try
            ' Unlike the item-type and sub-group boxes, empty text returns here before the
            ' txt_DescCampo check, clearing the label and the error without cancelling.
            If txt_CME_FUF.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_FUF.Text = ""
                Exit Sub
            End If

            If txt_CME_FUF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_FUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                System.Windows.Forms.Application.DoEvents()

                Tabela = New ADODB.Recordset
                Tb = Tabela
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only rows with CD_TRANSACAO = 2 and X_FATURAMENTO = 1 qualify, so a CD_CME
                ' outside those filters is reported as not found.
                Complemento = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_FUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Complemento)
                Complemento = String.Empty

                Try
                    If Tb.RecordCount = Nothing Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only DS_CME from the first matching row is shown.
                        lbl_CME_FUF.Text = Tb.Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Tb.State <> ADODB.ObjectStateEnum.adStateClosed Then Tb.Close()
                End Try
                Tabela = Nothing
                Tb = Nothing
            Else
                lbl_CME_FUF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_FUF_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME_FUF.Click
        Try
            ' frm_Nome carries the suffix '_CME_FUF' here, unlike the plain Name used by the
            ' item-type and sub-group buttons, while the search form is frm_PesqCME.
            frm_Nome = Name & "_CME_FUF"

            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus
        ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus
        SemFocus(Me, txt_CME_DUF, 1)
    End Sub

    Private Sub txt_CME_DUF_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_DUF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_DUF_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating
        Dim Tabela As ADODB.Recordset
        Dim Tb As ADODB.Recordset
        Dim Complemento As String

        Try
            ' An empty box is accepted directly: the label and error are cleared before any other
            ' check.
            If txt_CME_DUF.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_DUF.Text = ""
                Exit Sub
            End If

            If txt_CME_DUF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_DUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                System.Windows.Forms.Application.DoEvents()

                Tabela = New ADODB.Recordset
                Tb = Tabela
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' This is the same filtered query as the out-of-state field; only the text box,
                ' the label and the status message differ.
                Complemento = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Complemento)
                Complemento = String.Empty

                Try
                    ' Zero rows cancels validation with the nature message, exactly as in the
                    ' out-of-state box.
                    If Tb.RecordCount = Nothing Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME_DUF.Text = Tb.Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Finally
                    If Tb.State <> ADODB.ObjectStateEnum.adStateClosed Then Tb.Close()
                End Try
                Tabela = Nothing
                Tb = Nothing
            Else
                lbl_CME_DUF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
