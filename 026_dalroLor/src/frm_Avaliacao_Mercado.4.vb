' Handles the events of a market-evaluation form. It covers form setup, the save prompt on close,
' and entry and lookup of a search code, a product, an evaluation date and an evaluator. Each
' lookup opens a client-side ADODB Recordset on the shared connection CnBanco, fills the matching
' label and value boxes, and reports problems through the ErrorProvider on frm_Principal. When a
' product or evaluator code is not found, validation is cancelled so focus stays in that box. A
' product lookup also loads its prices and its latest average cost, and Formata_Campos then gives
' every value box a fixed decimal format. The handlers share state such as frm_Nome,
' Codigo_Pesquisado and txt_DescCampo with the search and registration forms they open.
Imports System.Windows.Forms
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup runs in a fixed order: permissions, menu tips, images, form configuration and focus
    ''' helpers, then the recordset binding, and Novo(0) last. Any exception is passed to
    ''' Trata_Erros together with this method's name.
    ''' </summary>
    Private Sub frm_Avaliacao_Mercado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' TbAvaliacao is bound to the shared connection with a client-side cursor before
            ' Novo(0) is called. With ADODB, a client-side cursor is what makes RecordCount
            ' reliable.
            TbAvaliacao.ActiveConnection = CnBanco
            TbAvaliacao.CursorLocation = CursorLocationEnum.adUseClient

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The save prompt and the error check apply only when the permissions row allows changes
    ''' (X_Alterar). Users without that right close the form with no checks.
    ''' </summary>
    Private Sub frm_Avaliacao_Mercado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' A disabled btn_Editar is treated as a record being edited and not yet saved, so
                ' the user is asked whether to save.
                If btn_Editar.Enabled = False Then

                    ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the
                    ' form open.
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Only when the MDI parent is closing is the form disposed here. On
                            ' other close paths the normal close continues.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select

                End If

                ' This runs after any answer, and also when btn_Editar is enabled. The close is
                ' cancelled whenever Verifica_ErrorProvider returns True, so a failed save after
                ' Yes keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history search opens only when lbl_Cod holds a numeric code. frm_Nome receives this
        ' form's name before frm_PesqLog_Alteracoes is opened.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric boxes are first reset to 0 so that the CDbl calls below cannot throw. Each value
    ''' is then rewritten with a fixed number of decimals: 7 for prices and competitor prices, 5 for
    ''' average cost and 4 for replacement cost. For example, 12.5 in the unit price box becomes
    ''' 12.5000000, shown with the culture's decimal separator.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the work continues.
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(txt_VlMinVenda.Text) Then txt_VlMinVenda.Text = 0
            If Not IsNumeric(txt_VlCustoMedio.Text) Then txt_VlCustoMedio.Text = 0
            If Not IsNumeric(txt_VlReposicao.Text) Then txt_VlReposicao.Text = 0

            If Not IsNumeric(txt_VlUnit_Concorrente1.Text) Then txt_VlUnit_Concorrente1.Text = 0
            If Not IsNumeric(txt_VlUnit_Concorrente2.Text) Then txt_VlUnit_Concorrente2.Text = 0
            If Not IsNumeric(txt_VlUnit_Concorrente3.Text) Then txt_VlUnit_Concorrente3.Text = 0
            If Not IsNumeric(txt_VlUnit_Concorrente4.Text) Then txt_VlUnit_Concorrente4.Text = 0
            If Not IsNumeric(txt_VlUnit_Concorrente5.Text) Then txt_VlUnit_Concorrente5.Text = 0

            txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#######0.0000000")
            txt_VlMinVenda.Text = Format(CDbl(txt_VlMinVenda.Text), "#######0.0000000")
            txt_VlCustoMedio.Text = Format(CDbl(txt_VlCustoMedio.Text), "#######0.00000")
            txt_VlReposicao.Text = Format(CDbl(txt_VlReposicao.Text), "#######0.0000")

            txt_VlUnit_Concorrente1.Text = Format(CDbl(txt_VlUnit_Concorrente1.Text), "#######0.0000000")
            txt_VlUnit_Concorrente2.Text = Format(CDbl(txt_VlUnit_Concorrente2.Text), "#######0.0000000")
            txt_VlUnit_Concorrente3.Text = Format(CDbl(txt_VlUnit_Concorrente3.Text), "#######0.0000000")
            txt_VlUnit_Concorrente4.Text = Format(CDbl(txt_VlUnit_Concorrente4.Text), "#######0.0000000")
            txt_VlUnit_Concorrente5.Text = Format(CDbl(txt_VlUnit_Concorrente5.Text), "#######0.0000000")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The typed character is passed to Numeros as an integer code, and the code it returns
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            ' Validation is skipped when the text equals txt_DescCampo or when
            ' Verifica_Formulario_Ativo returns False for this form.
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Verifica_Formulario_Ativo(Me) = False Then
                Exit Sub
            End If

            ' Non-numeric text is ignored without a message. Because of this check, only numeric
            ' text is ever concatenated into the query below.
            If IsNumeric(txt_Codigo.Text) Then

                Dim Rst As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim strSQL As String

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    strSQL = "SELECT CD_ID FROM DBO.TBL_AVALIACAO_MERCADO WHERE (CD_ID = " + txt_Codigo.Text + ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    ' When the code exists, it is stored in Codigo_Pesquisado before Localizar is
                    ' called.
                    If .RecordCount > 0 Then

                        Codigo_Pesquisado = .Fields("CD_ID").Value

                        Call Localizar()

                    Else

                        ' When the code does not exist, the user is told it serves only for
                        ' searching. Focus moves to the product box, the code box is cleared and
                        ' Novo(0) is called.
                        MsgBox("Nenhum Registro Localizado!" + vbNewLine + "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If txt_Produto.Enabled = True Then txt_Produto.Focus()

                        txt_Codigo.Text = ""

                        Call Novo(0)

                    End If

                    ' The local recordset is closed on both paths before the reference is dropped.
                    .Close()

                End With

                Rst = Nothing

            End If

            ' The status is reset even when no search ran.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the product search, the same as
            ' clicking btn_Produto.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            ' An empty product code shows an error but does not cancel validation, so focus can
            ' still leave the box.
            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            ElseIf txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim strSQL, Custo_Medio As String

            strSQL = String.Empty
            Custo_Medio = String.Empty

            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New Recordset

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    strSQL = "SELECT CD_MATERIAL, DS_MATERIAL, VL_VENDA, VL_MINIMO_VENDA, VL_CUSTO_REPOSICAO FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " + txt_Produto.Text + ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    ' An unknown product code shows an error and cancels validation, which keeps
                    ' focus in the box.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' The label and the four value boxes are reset before the fields are read.
                        ' Any column that is null or non-numeric therefore leaves its box at 0.
                        lbl_Produto.Text = ""
                        txt_VlUnitario.Text = 0
                        txt_VlMinVenda.Text = 0
                        txt_VlCustoMedio.Text = 0
                        txt_VlReposicao.Text = 0

                        If Not IsDBNull(Rst.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = Rst.Fields("DS_MATERIAL").Value

                        If IsNumeric(Rst.Fields("VL_VENDA").Value) Then txt_VlUnitario.Text = Rst.Fields("VL_VENDA").Value
                        If IsNumeric(Rst.Fields("VL_MINIMO_VENDA").Value) Then txt_VlMinVenda.Text = Rst.Fields("VL_MINIMO_VENDA").Value

                        ' The average-cost filter matches this company and branch, origins 1 or 2,
                        ' this material and CD_CONTADOR above 0. Rows are sorted by newest
                        ' DT_LANCAMENTO, so the TOP 1 select below returns the most recent cost.
                        strSQL = "(CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & ") AND (CD_ORIGEM = 1 OR CD_ORIGEM = 2)" &
                            "AND (CD_MATERIAL = " & Rst.Fields("CD_MATERIAL").Value & ") AND CD_CONTADOR > 0 ORDER BY DT_LANCAMENTO DESC "

                        Custo_Medio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_MEDIO", "TBL_MATERIAIS_KARDEX_CUSTO", strSQL, "TOP 1 VL_CUSTO_MEDIO", "")
                        ' The cost is used only if it is numeric. An empty result leaves the box
                        ' at 0.
                        If IsNumeric(Custo_Medio) Then txt_VlCustoMedio.Text = Custo_Medio

                        If IsNumeric(Rst.Fields("VL_CUSTO_REPOSICAO").Value) Then txt_VlReposicao.Text = Rst.Fields("VL_CUSTO_REPOSICAO").Value

                        ' Passing an empty message clears any earlier error on the product box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst = Nothing

            ElseIf txt_Produto.Text <> "" Then

                ' Non-numeric text opens the material search. If the box is still not numeric
                ' afterwards, it is cleared and flagged as required.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    txt_VlUnitario.Text = "0,00"
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            Else

                lbl_Produto.Text = ""
                txt_VlUnitario.Text = "0,00"
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Formata_Campos runs on every path that gets past the early exits, including a
            ' product that was not found.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name

            ' After the search closes, txt_DescCampo is cleared so the guard in
            ' txt_Produto_Validating does not skip. Validation is then run directly with a new
            ' CancelEventArgs, and its Cancel result is not read.
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Avaliacao_Mercado", False, False)

            If txt_Produto.Text <> "" Then
                Dim e2 As New System.ComponentModel.CancelEventArgs
                txt_DescCampo = ""
                txt_Produto_Validating(sender, e2)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        ' The material registration form is opened modally. frm_Nome and frm_Chamou are set first,
        ' and a numeric product code is passed through Codigo_Pesquisado.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) Then Codigo_Pesquisado = txt_Produto.Text

        ' The current error text is saved before the modal form opens. It is put back if the box
        ' still equals txt_DescCampo on return.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        Call CentraMDIFilho_Modal(frm_Materiais)

        If txt_Produto.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(txt_Produto.Text) Then
            Dim e2 As New System.ComponentModel.CancelEventArgs
            ' A numeric code found on return is validated again and focus goes back to the product
            ' box.
            txt_Produto_Validating(Me, e2)
            txt_Produto.Focus()
        End If
    End Sub

    Private Sub txt_DtAvaliacao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAvaliacao.GotFocus
        Call ComFocus(Me, txt_DtAvaliacao, "Data de Avaliação.", 0)
        ' While lbl_Cod is empty, each focus on this box replaces its text with the date from
        ' Busca_DataHora_Servidor(1).
        If lbl_Cod.Text = "" Then txt_DtAvaliacao.Text = Busca_DataHora_Servidor(1)
    End Sub
    Private Sub txt_DtAvaliacao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAvaliacao.LostFocus
        Call SemFocus(Me, txt_DtAvaliacao, 1)
    End Sub
    ''' <summary>
    ''' Despite its name, the Handles clause ties this handler to the evaluation date box.
    ''' </summary>
    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAvaliacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtAvaliacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtAvaliacao.Validating
        Try
            ' An empty date is flagged but validation is not cancelled. Text of spaces only
            ' matches neither branch and passes unchecked.
            If txt_DtAvaliacao.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtAvaliacao, "A Data de Avaliação é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf Trim(txt_DtAvaliacao.Text) <> "" Then

                ' When Format_Data returns False, validation is cancelled and focus stays in the
                ' date box.
                If Format_Data(txt_DtAvaliacao, txt_DtAvaliacao.Text) = False Then e.Cancel = True

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cd_Avaliador_GotFocus(sender As Object, e As EventArgs) Handles txt_Cd_Avaliador.GotFocus
        Call ComFocus(Me, txt_Cd_Avaliador, "Código do Avaliador.", 0)
    End Sub
    Private Sub txt_Cd_Avaliador_LostFocus(sender As Object, e As EventArgs) Handles txt_Cd_Avaliador.LostFocus
        Call SemFocus(Me, txt_Cd_Avaliador, 1)
    End Sub
    Private Sub txt_Cd_Avaliador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cd_Avaliador.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the evaluator search through
            ' btn_Avaliador_Click.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Avaliador_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cd_Avaliador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cd_Avaliador.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Cd_Avaliador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cd_Avaliador.Validating
        Try
            ' Blank or all-space text is flagged as required and cleared, without cancelling
            ' validation.
            If Trim(txt_Cd_Avaliador.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cd_Avaliador, "Código do Avaliador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Cd_Avaliador.Text = ""
                Exit Sub

            ElseIf txt_Cd_Avaliador.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric evaluator text is left as is, with no search and no error.
            If IsNumeric(txt_Cd_Avaliador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New Recordset
                Dim strSQL As String

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities flagged with X_FUNCIONARIO = 1 count as evaluators, so a
                    ' non-employee code is reported as not found.
                    strSQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " + txt_Cd_Avaliador.Text + " AND X_FUNCIONARIO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cd_Avaliador, "Nenhum Usuário com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' The label is cleared first, so a null name leaves it empty instead of
                        ' showing the previous evaluator.
                        lbl_Avaliador.Text = ""
                        If Not IsDBNull(Rst.Fields("DS_ENTIDADE").Value) Then lbl_Avaliador.Text = Rst.Fields("DS_ENTIDADE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cd_Avaliador, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst = Nothing

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
