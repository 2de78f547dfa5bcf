''' <summary>
''' Edits the suspended tax amounts (IPI, PIS, COFINS and II) of one item of an incoming invoice,
''' keyed by entry code and item code. The constructor fills the header with the item's material and
''' then calls Localizar, which loads the item joined to its suspended-tax row and puts the form in
''' view mode. Alterar switches to edit mode, and Gravar validates the four fields, writes them back
''' filtered to the same entry and item, and reloads. Whether the form is in edit mode is read from
''' the buttons: a disabled Edit button means editing. The closing handler uses this to offer a
''' save.
''' </summary>
Public Class frmComprasItensSuspensaoTributos

    ''' <summary>
    ''' Read for its X_ALTERAR field, which decides whether editing is offered and whether closing
    ''' asks about unsaved changes. It is expected to be set by Get_Permissao_Usuario in the
    ''' constructor.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Entry and item keys given to the constructor. They build both the lookup query and the save
    ''' filter, so this form only ever shows and writes this one item.
    ''' </summary>
    Private _codigoLancamento As Integer
    Private _codigoItem As Integer

#Region "Variáveis Locais"
    ''' <summary>
    ''' Commands passed to ControlarBotoes to pick the button and field state.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3
#End Region

#Region "Eventos Controles"

#Region "Menu"
    Private Sub btnSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub
    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub
    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub
    Private Sub btnInformacao_Click(sender As System.Object, e As System.EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS", "")
    End Sub
    Private Sub btnSair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub
#End Region

#Region "Cabeçalho"

#End Region

#Region "Tributos Suspensos"

    ''' <summary>
    ''' Enter in the II field saves directly. Gravar's own check on btnSalvar makes this do nothing
    ''' while the form is in view mode.
    ''' </summary>
    Private Sub txtValorII_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtValorII.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Gravar()
        End If
    End Sub
#End Region


#End Region

#Region "Eventos Digitação"


    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtValorCOFINS.KeyPress, txtValorPIS.KeyPress, txtValorII.KeyPress, txtValorIPI.KeyPress
        ' Each keystroke in the four value fields is passed through NumerosD together with the
        ' field's current text. The character it returns replaces the one typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub


#End Region

#Region "Campos Validação de Dados"

    Private Sub CamposNumericosFlutuantes_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles _
    txtValorCOFINS.Validating, txtValorPIS.Validating,
    txtValorIPI.Validating, txtValorII.Validating

        ' Checks a value field when focus leaves it, on top of the full check Gravar runs before
        ' saving.
        ValidarCampoNumericoFlutuante(CType(sender, TextBox))

    End Sub

#End Region

#Region "menu"

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape calls the closing handler directly with CloseReason.MdiFormClosing, so its
            ' Dispose branches are what close the form. If the user lacks the X_Alterar
            ' permission, that handler does nothing and Escape leaves the form open.
            Evento_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True))
        End If
    End Sub

#End Region

#Region "Eventos Form"

    Public Sub New(ByVal codigoLancamento As Integer, ByVal codigoItem As integer)

        ' Esta chamada é exigida pelo designer.

        InitializeComponent()
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.AutoScroll = True
        ' KeyPreview lets the form's KeyDown and KeyPress handlers see keys typed inside child
        ' controls, which the shortcut keys and Enter_Tab depend on.
        Me.KeyPreview = True


        _codigoItem = codigoItem
        _codigoLancamento = codigoLancamento

        Dim TabOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            TabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Get_Permissao_Usuario(_tbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            ' The label is cleared first so that an item that is not found leaves no old text
            ' behind.
            lblMaterial.Text = ""

            Dim sql As String

            sql = String.Format("SELECT CD_ENTRADA,CD_ITEM,DS_MATERIAL,CD_MATERIAL FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA ={0} AND CD_ITEM = {1}", codigoLancamento, codigoItem)

            ' Only the header controls are filled here. The full load and the switch to view mode
            ' happen only when the item row exists.
            If LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", sql) Then
                Localizar()
            End If

        Catch ex As Exception
            ' Errors are reported with the failing method's name and do not stop the constructor
            ' from returning.
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmComprasItensSuspensaoTributos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmComprasItensSuspensaoTributos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmComprasItensSuspensaoTributos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Without edit permission, closing goes ahead with no prompt and no Dispose here.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                ' The Edit button is disabled only in edit mode, since
                ' ControlarBotoes(ALTERAR_REGISTRO) turns it off. Here that means unsaved changes
                ' may exist.
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                        Case Is = MsgBoxResult.Yes
                            ' A failed save keeps the form open. Otherwise it is disposed here only
                            ' when the close came from the Escape path.
                            If Not Gravar() Then
                                e.Cancel = True
                            ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case Is = MsgBoxResult.No
                            ' The error provider belongs to the main form, so marks left by this
                            ' form's validation would stay visible unless cleared when changes are
                            ' discarded.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                Else
                    ' In view mode there is nothing to save, so the form closes without asking.
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "Funções Usuário"

    Private Sub Alterar()
        ' The parent invoice's status text is compared as a number. Statuses 2 and 99 block
        ' editing of this item entirely.
        If (frm_NotaFiscal_Entrada.ed_Status.Text = 2) Or (frm_NotaFiscal_Entrada.ed_Status.Text = 99) Then
            MsgBox("Atenção... Nota Fiscal Nr. " & frm_NotaFiscal_Entrada.txt_Documento.Text & " FINALIZADA." & Chr(13) & _
                   "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If

        If Me.btnEditar.Enabled = True Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtValorIPI.Focus()
        End If

    End Sub

    Private Sub CarregarIconeBotoes()

        ' Button images are taken by index from the main form's shared image list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)

    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the buttons are reconfigured.
            Application.DoEvents()
            ' Without edit permission, every control is disabled whatever Comando was passed.
            If CBool(Not _tbPermissoes.Fields("X_ALTERAR").Value) Then
                DesabilitarControles(Me.Controls, False)
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
            Else
                Select Case Comando

                    Case ALTERAR_REGISTRO

                        If CBool(_tbPermissoes.Fields("X_ALTERAR").Value) Then
                            DesabilitarControles(gbxTributos.Controls, True)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnSalvar.Enabled = True
                            SetarFocoBarMenu(Me, bar_Menu)
                        End If

                    Case LOCALIZAR_REGISTRO

                        ' View mode: the tax fields are locked, and Edit is the only action
                        ' offered.
                        DesabilitarControles(gbxTributos.Controls, False)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = CBool(_tbPermissoes.Fields("X_ALTERAR").Value)
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        ' Cancelling discards edits by reloading the saved values from the database, which also
        ' returns the form to view mode.
        Me.Localizar()
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Shortcuts fire only when Shift is not held. The key codes come from Variaveis.
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Cancelar()
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS", "")
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Gravar()
            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean

        ' Saving is refused outside edit mode, where btnSalvar is disabled, and when any tax field
        ' fails validation. A False result makes the closing handler keep the form open.
        If btnSalvar.Enabled = False OrElse Not ValidarDadosInformados() Then
            Return False
        End If

        ' The filter targets the one suspended-tax row of this entry and item. For example, entry
        ' 10 and item 3 give "CD_ENTRADA = 10 and CD_ITEM = 3".
        Dim filtro As String = String.Format("CD_ENTRADA = {0} and CD_ITEM = {1} ", _codigoLancamento, _codigoItem)

        If GravarDadosPorTagFiltro(Me.Controls, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS",
                                      filtro, "") Then
            ' A successful save reloads the record, which puts the buttons back into view mode.
            Localizar()
            Return True
        Else
            Return False
        End If

    End Function

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' Every text box in the tax group is marked if its text is not numeric and unmarked
        ' otherwise. For example, an empty field fails IsNumeric and gets "Informar um valor
        ' válido".
        For Each txtControl As TextBox In gbxTributos.Controls.OfType(Of TextBox)()
            Provider_Erro(frm_Principal.ErrorProvider, txtControl,
                          If(IsNumeric(txtControl.Text), "",
                             "Informar um valor válido"), ErrorIconAlignment.MiddleLeft)
        Next

        frm_Principal.st_Status.Text = "Pronto."

        ' If any mark remains on the form, a message is shown and focus moves to the first marked
        ' control instead of saving.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Localizar()
        ' All of the form's controls are filled from the joined query. View mode is set only when
        ' a row comes back.
        If LocalizarDadosPorTag(Me.Controls, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", RetornarSqlPesquisa) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' The LEFT JOIN still returns the item when it has no suspended-tax row yet. ISNULL then shows
    ''' each of the four values as 0. For example, an item with no saved row loads as IPI 0, PIS 0,
    ''' COFINS 0 and II 0.
    ''' </summary>
    Private Function RetornarSqlPesquisa() As String
        Dim sql As New Text.StringBuilder

        sql.AppendLine("SELECT TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA,")
        sql.AppendLine("       TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ITEM,")
        sql.AppendLine("	   CD_MATERIAL ,")
        sql.AppendLine("	   DS_MATERIAL,")
        sql.AppendLine("	   ISNULL(TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS.VL_IPI,0) as VL_IPI,")
        sql.AppendLine("	   ISNULL(TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS.VL_PIS,0) as VL_PIS,")
        sql.AppendLine("	   ISNULL(TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS.VL_COFINS,0) as VL_COFINS,")
        sql.AppendLine("	   ISNULL(TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS.VL_II,0) as VL_II ")
        sql.AppendLine("FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ")
        sql.AppendLine("LEFT JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS ON TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS.CD_ENTRADA = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA AND")
        sql.AppendLine("                                                                     TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_TRIBUTOS_SUSPENSOS.CD_ITEM = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ITEM")
        sql.AppendLine(String.Format("WHERE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA = {0} AND ", _codigoLancamento))
        sql.AppendLine(String.Format("      TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ITEM = {0}", _codigoItem))

        Return sql.ToString
    End Function

#End Region


End Class
