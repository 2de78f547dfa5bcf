' Windows Forms code for the product items of a service order: it loads per-branch decimal
' settings, checks technician, brand and model codes against database tables, checks the delivery
' date and turns a discount percentage into an amount. Each lookup opens a client-side ADODB
' recordset on the shared ConexaoBd.CnBanco connection and fills a description label, or sets or
' clears an ErrorProvider message on frm_Principal. Search keys and link labels open search or
' registration forms after setting the shared frm_Nome, frm_Chamou and Codigo_Pesquisado values
' those forms read. Pressing Enter in the notes field saves the item with Gravar, unless a fiscal
' coupon is already tied to the order.
Imports ADODB

Imports Mivorio.Formbase
Imports System.ComponentModel

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

#Region "Definicoes"

#End Region

    ''' <summary>
    ''' Reads the branch's decimal places for quantity and unit price and applies them as the number
    ''' format of the detail grid's NR_QUANTIDADE and VL_UNITARIO columns.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            ' Lets the status text repaint before the blocking database call.
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset
            Dim Sql As String
            With Rst

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount reliable, and the checks below depend on
                ' it.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0,
                                Rst, Sql)


                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' A non-numeric value, such as a null column, leaves the previous setting
                    ' unchanged rather than resetting it.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If

                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' Zero or negative settings leave the column's existing format alone; a value of 3
                ' gives format "n3", a grouped number with three decimals.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()
                Rst = Nothing

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

#Region "Tecnico"
    Private Sub txt_Tecnico_GotFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.GotFocus
        ComFocus(Me, txt_Tecnico, "Código da Entidade.")
    End Sub

    Private Sub txt_Tecnico_LostFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.LostFocus
        SemFocus(Me, txt_Tecnico)
    End Sub

    Private Sub txt_Tecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        ' Each typed character code passes through Numeros, and the returned code replaces the key
        ' the text box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tecnico.KeyDown

        Try
            ' The configured search key opens the technician search, the same as clicking the
            ' button.
            If e.KeyCode = Convert.ToInt32(Cd_Campo_Pesq) Then
                btn_Tecnico_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub txt_Tecnico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tecnico.Validating

        Try
            ' A non-numeric code is flagged as required before the placeholder check, so an
            ' untouched field still ends up showing this error.
            If Not IsNumeric(txt_Tecnico.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Código do Técnico é Obrigatório.",)
                lbl_Tecnico.Text = ""
            End If

            ' Text equal to txt_DescCampo is the field's placeholder, so no lookup is made.
            If txt_Tecnico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tecnico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities flagged as employees match, and the filter from
                    ' Get_Filtro_Entidade_Filial is appended to the WHERE clause.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_VENDEDOR, PR_COMISSAO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Tecnico.Text & " AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0,
                                    Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Nenhuma Entidade com este Código.",)
                        ' Cancelling the Validating event keeps focus in the text box until a
                        ' valid code is entered.
                        e.Cancel = True
                    Else

                        ' A seller with its own commission above zero uses that rate, for example
                        ' PR_COMISSAO 5 sets "5". Otherwise the default Pr_Comissao_Vendedor is
                        ' used, but for a seller only when that default compares above "0,00".
                        ' Non-sellers always get the default.
                        If .Fields("X_VENDEDOR").Value = True Then
                            If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                            ElseIf Pr_Comissao_Vendedor > "0,00" Then
                                txt_PrComissao.Text = Pr_Comissao_Vendedor
                            End If
                        Else
                            txt_PrComissao.Text = Pr_Comissao_Vendedor
                        End If

                        lbl_Tecnico.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "",)
                    End If

                    .Close()
                    Rst = Nothing

                End With
            Else
                lbl_Tecnico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Código do Técnico é Obrigatório.",)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reached from the technician KeyDown handler; opens the entity search with frm_Nome naming
    ''' this form as the caller.
    ''' </summary>
    Private Sub btn_Tecnico_Click(sender As Object, e As EventArgs)

        Try

            frm_Nome = Name
            Centra_Pesquisa(frm_PesqEntidades)

            ' If the search left the commission at zero, the default seller commission is filled
            ' in.
            If txt_PrComissao.Text = "0,00" Then
                txt_PrComissao.Text = Pr_Comissao_Vendedor
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub
#End Region

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.GotFocus
        ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.LostFocus
        SemFocus(Me, txt_DtEntrega)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrega.Validating

        Try

            ' An empty date is allowed and clears any error; a non-empty one must pass
            ' Format_Data, or focus stays in the field.
            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega,,)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        ' Any key combined with Ctrl returns at once, so Ctrl+Enter never triggers the save
        ' prompt.
        If e.Modifiers = Keys.Control Then Exit Sub

        If e.KeyCode = Keys.Enter Then

            ' The No button is the default, so an accidental Enter does not save.
            If MsgBox("Confirma Gravar o Item?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                If IsNumeric(ed_Ordem.Text) Then

                    Dim Cupom_Fiscal As String = ""

                    ' Looks up a fiscal coupon number in TBL_PDV whose CD_DAV_OS equals the
                    ' current order number.
                    Cupom_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                                      "NR_CUPOM_FISCAL",
                                                      "TBL_PDV",
                                                      "CD_DAV_OS = " & ed_Ordem.Text,
                                                      "",
                                                      "")

                    ' A numeric coupon means the order is already invoiced: the item is not saved
                    ' and the order is reloaded through Codigo_Pesquisado and Localizar,
                    ' discarding the edits.
                    If IsNumeric(Cupom_Fiscal) Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Cupom_Fiscal,
                               vbExclamation,
                               My.Application.Info.Title)

                        If IsNumeric(ed_Ordem.Text) Then
                            Codigo_Pesquisado = ed_Ordem.Text
                            Localizar()
                        End If

                        Exit Sub
                    End If

                End If

                ' Also reached when ed_Ordem is not numeric, in which case no coupon check is
                ' made.
                Gravar(0)
            End If

        Else
            ' The search key opens the identification-code search only once a numeric product code
            ' is present.
            If e.KeyCode = Convert.ToInt32(Cd_Campo_Pesq) Then
                If IsNumeric(txt_Produto.Text) Then
                    frm_Nome = Name
                    Centra_Pesquisa(frm_PesqMateriais_Codigos_Identificacao, "frm_Materiais_Codigos_Identificacao")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the materials registration form modally, passing the current product code through
    ''' Codigo_Pesquisado and marking the call with frm_Nome "CHAMOU_CADASTRO" and frm_Chamou.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Name

        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If

        ' Saves the current error text so it can be put back if the user returns without choosing
        ' a product.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))

        CentraMDIFilho_Modal(frm_Materiais)

        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider,)
            Exit Sub
        End If

        If IsNumeric(txt_Produto.Text) Then
            ' Calls the validation handler directly to reload the product data; the Cancel result
            ' of this new CancelEventArgs is not checked.
            txt_Produto_Validating(Me, New System.ComponentModel.CancelEventArgs)
            txt_Produto.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Same flow as the product link, but it opens frm_Clientes and then revalidates the technician
    ''' code.
    ''' </summary>
    Private Sub lkb_Tecnico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tecnico.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Name

        If IsNumeric(txt_Tecnico.Text) Then
            Codigo_Pesquisado = txt_Tecnico.Text
        End If

        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Tecnico))

        CentraMDIFilho_Modal(frm_Clientes)

        If txt_Tecnico.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, txt_Provider,)
            Exit Sub
        End If

        If IsNumeric(txt_Tecnico.Text) Then
            txt_Tecnico_Validating(Me, New System.ComponentModel.CancelEventArgs)
            txt_Tecnico.Focus()
        End If

    End Sub

#Region "Marca"
    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.")
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca)
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown

        Try
            If e.KeyCode = Convert.ToInt32(Cd_Campo_Pesq) Then
                btn_Marca_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Brand is optional: a non-numeric code clears the label and the error instead of flagging it.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs)

        Try
            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Marca.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active brands (X_ATIVO = 1) are accepted.
                    Sql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0,
                                    Rst, Sql)


                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código", )
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", )
                    End If

                    .Close()
                    Rst = Nothing

                End With
            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", )
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs)

        Try
            ' The "_Marca" suffix on frm_Nome tells the generic search form which field to fill.
            frm_Nome = Name & "_Marca"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub
#End Region

#Region "Modelo"
    Private Sub txt_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Modelo.GotFocus
        ComFocus(Me, txt_Modelo, "Código do Modelo.")
    End Sub

    Private Sub txt_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Modelo.LostFocus
        SemFocus(Me, txt_Modelo)
    End Sub

    Private Sub txt_Modelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Modelo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Modelo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Modelo.KeyDown

        Try
            If e.KeyCode = Convert.ToInt32(Cd_Campo_Pesq) Then
                btn_Modelo_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as the brand check, but the model query has no active-record filter.
    ''' </summary>
    Private Sub txt_Modelo_Validating(sender As Object, e As CancelEventArgs)

        Try
            If txt_Modelo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Modelo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_MODELO FROM DBO.TBL_MATERIAIS_MODELO WHERE CD_MODELO = " & txt_Modelo.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0,
                                    Rst, Sql)


                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "Nenhum Registro com este Código", )
                        e.Cancel = True
                    Else
                        lbl_Modelo.Text = .Fields("DS_MODELO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", )
                    End If

                    .Close()
                    Rst = Nothing

                End With
            Else
                lbl_Modelo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", )
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Modelo_Click(sender As Object, e As EventArgs)

        Try
            ' The "_Modelo" suffix on frm_Nome tells the generic search form which field to fill.
            frm_Nome = Name & "_Modelo"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Modelo")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub
#End Region

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change log can only be opened for an item that already has a numeric ID.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If

    End Sub

    Private Sub btn_Serie_Click(sender As Object, e As EventArgs) Handles btn_Serie.Click
        If IsNumeric(lbl_ID.Text) Then
            Centra_Detalhamento(frm_Ordem_Servico_Numero_Serie, 1)
        End If
    End Sub

#Region "Desconto"
    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' NumerosD gets the key code and the active control's current text, and its result
        ' replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto)
    End Sub

    ''' <summary>
    ''' Turns the discount percentage into an amount based on ed_VlTotal; this handler has no Try
    ''' block, so conversion errors are not passed to Trata_Erros.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating

        If txt_PrDesconto.Text = txt_DescCampo Then
            Exit Sub
        End If

        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto,,)

        ' Formata_Campos runs before the comparison below, which relies on Visual Basic converting
        ' the text to a number implicitly.
        Formata_Campos()

        ' A percentage above 100 resets both discount fields to 0 and returns focus to the
        ' percentage box.
        If txt_PrDesconto.Text > 100 Then
            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            txt_PrDesconto.Focus()
            Formata_Campos()
            Exit Sub
        End If

        ' Example: ed_VlTotal 200 and a percentage of 10 give a discount of 200 * 0.10 = 20.
        txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)

        Formata_Campos()

    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' Uses the same NumerosD key filter as the percentage field.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto)
    End Sub
#End Region

End Class
