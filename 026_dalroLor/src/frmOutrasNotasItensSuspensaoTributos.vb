' Edits the suspended IPI, PIS, COFINS and II amounts of one item of an issued note, keyed by the
' note code and item code passed to the constructor. The constructor loads the user's permissions,
' fills the header from the item row and then calls Localizar. Localizar fills every tagged
' control through a left join and, when the lookup succeeds, puts the buttons in read mode through
' ControlarBotoes. Saving and cancelling both end in Localizar, so the stored values are reloaded.
' While the Edit button is disabled, the closing handler treats the screen as holding unsaved
' changes and offers to save.
Imports System.Text

Public Class frmOutrasNotasItensSuspensaoTributos
#Region " Declarações/Inicializações"

    ''' <summary>
    ''' Permission recordset filled in the constructor; its X_ALTERAR field decides whether the tax
    ''' fields can ever be unlocked and whether closing prompts to save.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Note code (CD_NOTA) and item code (CD_ITEM) of the row being edited, used in both the lookup
    ''' SQL and the save filter.
    ''' </summary>
    Dim _codigoLancamento As Integer
    Dim _codigoItem As Integer

    'Códigos do método ControlarBotoes
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#Region "Botões/Menu"

    Private Sub btnSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
       Alterar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As System.EventArgs) Handles btnCancelar.Click
       Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As System.Object, e As System.EventArgs) Handles btnInformacao.Click
       ' Shows table information for the suspended-tax table; the shortcut key for information
       ' does the same thing.
       Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS", "")
    End Sub

    Private Sub btnSair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
       Me.Close()
    End Sub

#End Region

#Region "Eventos dos Controles"

    Private Sub txtValorII_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValorII.KeyDown
        ' Enter in the II field saves straight away, but Gravar does nothing unless Save is
        ' enabled, so in read mode the key has no effect.
        If e.KeyCode = 13 Then
            Gravar()
        End If
    End Sub
   
    Private Sub CamposNumericoFlutuantes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorII.KeyPress, _
                                                                                                                                   txtValorIPI.KeyPress, _
                                                                                                                                   txtValorPIS.KeyPress, _
                                                                                                                                   txtValorCOFINS.KeyPress
        ' Each keystroke is passed to NumerosD with the current text of the focused box, and the
        ' character it returns replaces the typed one.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtValorII.Validating, _
                                                                                                                                        txtValorIPI.Validating, _
                                                                                                                                        txtValorPIS.Validating, _
                                                                                                                                        txtValorCOFINS.Validating
        Dim Obj As System.Windows.Forms.TextBox = sender
        ValidarCampoNumericoFlutuante(Obj)
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape on the menu bar runs the closing logic directly instead of calling Close. The
            ' MdiFormClosing reason makes that logic dispose the form itself when closing is
            ' allowed.
            Dim e2 As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, e2)
        End If
    End Sub

#End Region
   
#Region "Métodos"

    Public Sub New(ByVal codigoLancamento As Integer, ByVal codigoItem As Integer)
        InitializeComponent()
        ShowInTaskbar = False
        MinimizeBox = False
        ' KeyPreview lets the form's KeyDown see shortcut keys before the focused control does.
        WindowState = System.Windows.Forms.FormWindowState.Maximized
        AutoScroll = True
        KeyPreview = True
        _codigoItem = codigoItem
        _codigoLancamento = codigoLancamento

        Dim tabScheme As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            tabScheme.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions must be loaded before Localizar, because ControlarBotoes reads
            ' _tbPermissoes and would fail while it is still empty.
            Get_Permissao_Usuario(_tbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()

            lblMaterial.Text = ""

            ' The codes are integers, so formatting them into the SQL needs no quoting; for
            ' example, note 15 and item 3 give "CD_NOTA = 15 AND CD_ITEM = 3".
            Dim SQLLocalizar As String = String.Format("SELECT CD_NOTA, CD_ITEM, CD_MATERIAL,DS_MATERIAL FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem)

            ' If the header cannot be found, the constructor stops before Localizar, and the
            ' buttons keep their designer state.
            If Not LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS", SQLLocalizar) Then
                Exit Sub
            End If

            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmOutrasNotasItensSuspensaoTributos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmOutrasNotasItensSuspensaoTributos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmOutrasNotasItensSuspensaoTributos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt only appears for users allowed to edit. A disabled Edit button means
            ' ControlarBotoes is in edit mode, which counts as unsaved work.
            If _tbPermissoes("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) adds up to style 3, which is the
                    ' Yes/No/Cancel box, so the answers are tested as Yes, No and Cancel.
                    Dim iAusuario As Byte = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    Select Case iAusuario
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            ' A failed save cancels the close so the user can correct the fields
                            ' that were marked.
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        ' Editing is refused while the note screen's status text equals 2 or 99.
        If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
            MsgBox("Atenção... Nota Fiscal Nr. " & frm_NotaFiscal_Entrada.txt_Documento.Text & " FINALIZADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtValorIPI.Focus()
        End If

    End Sub

    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    ''' <summary>
    ''' Switches between read mode and edit mode. Without X_ALTERAR, every control plus Save and
    ''' Edit is disabled, whatever command is passed.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As [Byte])
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the controls are changed.
            Application.DoEvents()
            If Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                DesabilitarControles(Me.Controls, False)
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
            Else
                Select Case Comando
                    Case ALTERAR_REGISTRO
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            ' Only the tax group is unlocked for editing; the header fields stay
                            ' read-only.
                            DesabilitarControles(gbxTributos.Controls, True)
                            
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnSalvar.Enabled = True

                            SetarFocoBarMenu(Me, bar_Menu)
                        End If
                    Case LOCALIZAR_REGISTRO
                        DesabilitarControles(gbxTributos.Controls, False)
                        btnCancelar.Enabled = False
                        ' Edit becomes available again only for users with X_ALTERAR, and any
                        ' error icons from an earlier validation are cleared.
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling throws away the typed values by reloading the stored row, which also puts the
    ''' form back in read mode.
    ''' </summary>
    Private Sub Cancelar()
        Localizar()
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        ' With Shift held, no shortcut is run. Escape closes the form just like the exit key.
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Cancelar()

                Case Cd_Editar
                    Alterar()

                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS", "")

                Case Cd_Sair, Keys.Escape
                    Me.Close()

                Case Cd_Salvar
                    Gravar()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns False when Save is disabled or validation fails, since the function's default value
    ''' is never set on those paths.
    ''' </summary>
    Private Function Gravar() As Boolean

        If Not btnSalvar.Enabled Then
            Exit Function
        End If

        If Not ValidarDadosInformados() Then
            Exit Function
        End If

        ' The filter limits the save to this note and item; for note 15, item 3 it reads "CD_NOTA
        ' = 15 and CD_ITEM = 3 ".
        Dim strFiltro As String = String.Format("CD_NOTA = {0} and CD_ITEM = {1} ", _codigoLancamento, _codigoItem)

        If GravarDadosPorTagFiltro(Me.Controls, "TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS", strFiltro, "") Then
            ' After a successful save, the form reloads from the database, so the fields show what
            ' was actually stored.
            Localizar()
            Gravar = True
        Else
            Gravar = False
        End If

    End Function

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' Every text box in the tax group is checked. Non-numeric text, including an empty box,
        ' gets an error icon, and numeric text has its icon cleared.
        For Each col As TextBox In gbxTributos.Controls.OfType(Of System.Windows.Forms.TextBox)()

            Provider_Erro(frm_Principal.ErrorProvider, col, If(IsNumeric(col.Text), "", "Informar um valor válido"), ErrorIconAlignment.MiddleLeft)

        Next

        frm_Principal.st_Status.Text = "Pronto."

        ' Verifica_ErrorProvider looks at the whole form, so errors set elsewhere also block
        ' saving. Focus then moves to a field with an error.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True

    End Function

    Private Sub Localizar()
        ' Button states are only reset when the lookup finds the row.
        If LocalizarDadosPorTag(Me.Controls, "TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS", RetornarSqlPesquisa()) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
        End If
    End Sub

    Private Function RetornarSqlPesquisa() As String

        Dim sb As New StringBuilder

        sb.AppendLine("SELECT TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA,")
        sb.AppendLine("       TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM,")
        sb.AppendLine(vbTab & "   CD_MATERIAL,")
        sb.AppendLine(vbTab & "   DS_MATERIAL,")
        ' The left join still returns the item when no suspended-tax row exists yet. ISNULL turns
        ' the missing amounts into 0, so a new item shows zeros and the first save creates its
        ' values.
        sb.AppendLine(vbTab & "   ISNULL(TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS.VL_IPI,0) as VL_IPI,")
        sb.AppendLine(vbTab & "   ISNULL(TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS.VL_PIS,0) as VL_PIS,")
        sb.AppendLine(vbTab & "   ISNULL(TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS.VL_COFINS,0) as VL_COFINS,")
        sb.AppendLine(vbTab & "   ISNULL(TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS.VL_II,0) as VL_II")
        sb.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS")
        sb.AppendLine("LEFT JOIN TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS ON TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA AND")
        sb.AppendLine("                                                         TBL_NOTAS_EMITIDAS_ITENS_TRIBUTOS_SUSPENSOS.CD_ITEM = TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM")
        sb.AppendLine(String.Format("WHERE TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = {0} AND", _codigoLancamento))
        sb.AppendLine(String.Format("      TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM = {0}", _codigoItem))

        Return sb.ToString

    End Function

#End Region

End Class
