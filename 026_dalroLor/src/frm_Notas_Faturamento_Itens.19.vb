' Event handlers for the billing-note item form: buttons open shared search or detail forms, and
' text boxes control input and validation. Before a search form opens, the handlers set the shared
' `frm_Nome` or `frm_Chamou` value. The three ST fields (margin, ICMS ST rate and base reduction)
' each use the same GotFocus/KeyPress/LostFocus/Validating pattern, and validation recalculates
' the ST unit value. The warehouse code is checked against the database and against the user's
' permissions. Every try block sends failures to `Trata_Erros` with the message and the current
' method name.
#Region "Imports"

Imports System.Math
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports dalroLor.Sistema.Componentes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Usuarios
Imports Newtonsoft.Json

#End Region

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Pesquisa Entidades - Venda de Produtos Entre Filiais da Empresa"

    ''' <summary>
    ''' The `_Venda_Ordem` suffix on `frm_Nome` marks this client search apart from the other one
    ''' this form starts through the same shared value (`_Almoxarifado` below).
    ''' </summary>
    Private Sub btn_Entidade_Venda_Ordem_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade_Venda_Ordem.Click
        Try
            frm_Nome = Name & "_Venda_Ordem"
            frm_PesqEntidades.Text = "Pesquisa Clientes"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Números de Série"

    ''' <summary>
    ''' Does nothing, and shows no message, when `lbl_ID.Text` is not numeric, for example when it
    ''' is empty.
    ''' </summary>
    Private Sub btn_NúmerosDeSerie_Click(sender As System.Object, e As System.EventArgs) Handles btn_NumerosDeSerie.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Chamou = Name
            Centra_Detalhamento(frm_Notas_Faturamento_Itens_Numero_Serie, 1)
        End If
    End Sub

#End Region

#Region "Percentual Margem ST"

    ''' <summary>
    ''' The group is entered with `ComFocus` mode 0 and left with `SemFocus` mode 1, the same pair
    ''' used by the other text boxes here.
    ''' </summary>
    Private Sub ed_PrMargem_ST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus
        Call ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária.", 0)
    End Sub

    Private Sub ed_PrMargem_ST_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        ' Passes the typed character's code and the active control's current text to `NumerosD`,
        ' then replaces the key with the code it returns. It reads `ActiveControl` rather than
        ' `sender`, so it depends on this box having focus.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_PrMargem_ST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus
        SemFocus(Me, txt_PrMargem_ST, 1)
    End Sub

    ''' <summary>
    ''' When the text equals `txt_DescCampo` the handler returns early and nothing is recalculated.
    ''' Otherwise `Formata_Campos` runs before `AtualizarValorUnitarioSt`, so the ST unit value is
    ''' recomputed from the fields as they are after formatting.
    ''' </summary>
    Private Sub ed_PrMargem_ST_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating
        Try
            If txt_PrMargem_ST.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            Call Me.AtualizarValorUnitarioSt()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Alíquota ICMS ST"

    Private Sub txt_AliquotaICMS_ST_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_ST.GotFocus
        Call ComFocus(Me, txt_AliquotaICMS_ST, "Aliquota de ICMS ST.", 0)
    End Sub

    Private Sub txt_AliquotaICMS_ST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaICMS_ST.KeyPress
        ' Same `NumerosD` filter as the ST margin box, again reading the text of the focused
        ' control.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_ST_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_ST.LostFocus
        SemFocus(Me, txt_AliquotaICMS_ST, 1)
    End Sub

    ''' <summary>
    ''' Same pattern as the ST margin: skip on `txt_DescCampo`, otherwise format and then recompute
    ''' the ST unit value.
    ''' </summary>
    Private Sub txt_AliquotaICMS_ST_Validating(sender As Object, e As CancelEventArgs) Handles txt_AliquotaICMS_ST.Validating
        Try
            If txt_AliquotaICMS_ST.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            Call Me.AtualizarValorUnitarioSt()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procentual Redução ST"

    Private Sub txt_PrReducaoST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducaoST.GotFocus
        Call ComFocus(Me, txt_PrReducaoST, "Percentual de Redução da Base de Calculo do ICMS ST.", 0)
    End Sub

    Private Sub txt_PrReducaoST_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducaoST.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducaoST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducaoST.LostFocus
        SemFocus(Me, txt_PrReducaoST, 1)
    End Sub

    ''' <summary>
    ''' Third ST input with the identical validate, format and recompute sequence, so a change in
    ''' any of the three fields refreshes the ST unit value.
    ''' </summary>
    Private Sub txt_PrReducaoST_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducaoST.Validating
        Try
            If txt_PrReducaoST.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
            Call Me.AtualizarValorUnitarioSt()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Informações Adicionais"

    Private Sub btn_Detalhamento_Informacao_Adicional_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Informacao_Adicional.Click

        Try
            ' Needs a numeric item ID, as the serial-number button does.
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub

            ' Opens the detail form first, then sets `Codigo_Pesquisado` from `ed_Item` and calls
            ' `Localizar`, in that order.
            Centra_Detalhamento(frm_Notas_Faturamento_Itens_Dados_Adicionais, 1)
            Codigo_Pesquisado = ed_Item.Text
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Atualizar Valor Unitário"

#Region "Atualizar Valor Unitário por CME"

    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Click

        ' Thin wrapper; the whole cost-based update lives in the called routine.
        Call Atualizar_Valor_Unitario_Com_Base_Custo_Medio()

    End Sub

#End Region

#Region "Atualizar Valor Unitário Através do Valor de Venda do Cad de Produtos"

    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Click

        Call Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto()

    End Sub

#End Region

#End Region

#Region "Almoxarifado"

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' Pressing the key held in `Cd_Campo_Pesq` opens the warehouse search exactly as the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Uses `Numeros`, which takes only the key code, unlike the ST fields that also pass the
        ' current text to `NumerosD`.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty code shows the required-field error and clears the description, but does
            ' not set `e.Cancel`.
            If txt_Almoxarifado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If
            Dim cd_Almoxarifado As Long
            ' Text that is not numeric or does not fit a `Long` clears both the description and
            ' the error icon, then leaves the field without querying.
            If Not IsNumeric(txt_Almoxarifado.Text) OrElse Not Long.TryParse(txt_Almoxarifado.Text, cd_Almoxarifado) Then
                lbl_Almoxarifado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The status message is set and `DoEvents` lets the window repaint before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
            Application.DoEvents()

            Dim rst As New ADODB.Recordset
            Dim Str As String = ""
            With rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO fill `RecordCount` with the real row count, which
                ' the test below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' The parsed code is written with invariant culture, so no group separators enter
                ' the SQL. Only warehouses of the current company and branch with
                ' `X_PERMITE_VENDER = 1` are accepted.
                Str = "SELECT DS_ALMOXARIFADO" &
                      " FROM DBO.TBL_MATERIAIS_ALMOXARIFADO" &
                      " WHERE CD_ALMOXARIFADO = " & cd_Almoxarifado.ToString(System.Globalization.CultureInfo.InvariantCulture) &
                      " AND (CD_EMPRESA = " & Codigo_Empresa & ")" &
                      " AND (CD_FILIAL = " & Codigo_Filial & ")" &
                      " AND (X_PERMITE_VENDER = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Str)
                Str = ""
                ' No row keeps focus in the box through `e.Cancel`.
                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    Dim _validarPermissao As Boolean
                    ' The permission check receives the raw text box value, not the parsed
                    ' `cd_Almoxarifado`.
                    Dim _usuarioServico = New UsuarioServico(Codigo_Usuario)
                    _validarPermissao = _usuarioServico.ValidarPermissaoAlmoxarifado(txt_Almoxarifado.Text)

                    ' A denied warehouse shows the same message as a missing one and clears the
                    ' description.
                    If _validarPermissao = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_Almoxarifado.Text = ""
                    Else
                        ' On success the description label is filled and the error icon is cleared
                        ' with an empty message.
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                ' The recordset is closed only on the normal path; the catch block does not close
                ' it.
                .Close()
            End With
            rst = Nothing
        Catch Ex As Exception
            Dim st_Erro As String = Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(st_Erro, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            frm_Nome = Name & "_Almoxarifado"
            ' Opens the generic three-column search with an empty form argument; the
            ' `_Almoxarifado` suffix set just before tells that request apart.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Atualizar_Natureza_Estoque_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Natureza_Estoque.Click

        Try
            ' Requires at least one row in `dgv_Detalhamento`.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            frm_Nome = Name
            Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_CME_Item)

            ' The item totals are reloaded right after the update form call returns.
            Call Carrega_Totais_Itens()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "NR FCI"

    Private Sub txt_NrFCI_GotFocus(sender As Object, e As EventArgs) Handles txt_NrFCI.GotFocus
        Call ComFocus(Me, txt_NrFCI, "Número Ficha de Conteúdo de Importação.", 0)
    End Sub

    Private Sub txt_NrFCI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrFCI.KeyPress
        ' `Letras` is called with `False`, and its result is assigned directly as the key
        ' character. This field has no Validating handler, so the value is not checked when focus
        ' leaves.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrFCI_LostFocus(sender As Object, e As EventArgs) Handles txt_NrFCI.LostFocus
        Call SemFocus(Me, txt_NrFCI, 1)
    End Sub

#End Region

End Class
