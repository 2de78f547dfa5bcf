' Sets up and resets a form for entering tax reform events, and looks up the record's status
' description. On load it assigns button images, selects the first event and entry type, binds two
' ADODB recordsets to the shared connection, applies user permissions and form settings, and ends
' with Novo(0). HabilitaComponentes clears the inputs and shows the panels and grid columns that
' match the index chosen in cmbEvento. cmbTipoLancamento sets the tipoLancamento field, which
' btnLancamento passes to the search form it opens. Whenever txtStatus changes, BuscaStatus looks
' the code up in TBL_STATUS and shows its description in lblStatus.
Imports System.ComponentModel
Imports dalroLor.Globais
Imports System.Math
Imports nMivorio.Funcoes
Imports System.Drawing.Printing
Imports System.Net.Http
Imports Newtonsoft.Json

Partial Public Class frm_Eventos_Reforma_Tributaria
    Inherits System.Windows.Forms.Form

    Private Sub frm_Eventos_Reforma_Tributaria_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Carrega_Imagens()

        ' Changing the index from -1 to 0 raises SelectedIndexChanged, so HabilitaComponentes
        ' already runs here, before the recordsets are bound.
        cmbEvento.SelectedIndex = 0

        cmbTipoLancamento.SelectedIndex = 0

        ' Both recordsets are bound to the shared connection once, on load, with a client-side
        ' cursor, so they are ready before the form is used.
        tabelaEvento.ActiveConnection = ConexaoBd.CnBanco
        tabelaEvento.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        tabelaEventoItens.ActiveConnection = ConexaoBd.CnBanco
        tabelaEventoItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' Permissions are applied before Novo(0) runs. If they leave btn_Novo disabled, Novo
        ' returns at its first check and does not reset the form.
        Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

        Procedures.Carrega_Configuracoes_Formulario(Me)

        Novo(0)

    End Sub

    Private Sub Carrega_Imagens()

        ' Every image is an index into the main form's shared ImageList. An index past the end of
        ' that list throws, the remaining assignments are skipped, and the error is reported
        ' through Trata_Erros.
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btnTransmitir.Image = frm_Principal.img_Menus.Images(24)
            btnVisualizarXML.Image = frm_Principal.img_Menus.Images(30)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            ' The item buttons reuse the Save image (5) and the Delete image (2).
            btnAtualizarItem.Image = frm_Principal.img_Menus.Images(5)
            btnRemoverItem.Image = frm_Principal.img_Menus.Images(2)

        Catch ex As Exception

            ' The error text is followed by the running method's name, read through reflection, so
            ' the report shows which routine failed.
            Call Procedures.Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' modoConsulta True locks every panel and leaves only Edit available. False unlocks the panels
    ''' and then resets the fields for the event currently selected. This method has no Try block,
    ''' so an exception here, such as a grid column name that does not exist, reaches the caller.
    ''' </summary>
    Private Sub HabilitaComponentes(Optional modoConsulta As Boolean = False)

        ' Query mode leaves the method before the reset below runs, so the values already shown
        ' stay on screen.
        If modoConsulta Then

            pnlBotoes.Enabled = False
            pnlCabecalho.Enabled = False
            pnlCreditoPresumido.Enabled = False
            pnlDadosProduto.Enabled = False
            pnlDadosQuantidades.Enabled = False
            pnlDadosCreditos.Enabled = False
            pnlDadosIBSCBS.Enabled = False
            pnlDataPrevisaoEntrega.Enabled = False
            pnlCancelamento.Enabled = False
            pnlGrid.Enabled = False
            pnlIndicadorAceitacao.Enabled = False
            pnlIndicadorDeQuitacao.Enabled = False
            pnlRodape.Enabled = False
            btn_Editar.Enabled = True
            txtStatus.Focus()
            Exit Sub

        Else

            pnlBotoes.Enabled = True
            pnlCabecalho.Enabled = True
            pnlCreditoPresumido.Enabled = True
            pnlDadosProduto.Enabled = True
            pnlDadosQuantidades.Enabled = True
            pnlDadosCreditos.Enabled = True
            pnlDadosIBSCBS.Enabled = True
            pnlDataPrevisaoEntrega.Enabled = True
            pnlCancelamento.Enabled = True
            pnlGrid.Enabled = True
            pnlIndicadorAceitacao.Enabled = True
            pnlIndicadorDeQuitacao.Enabled = True
            ' pnlRodape ends up disabled in both modes.
            pnlRodape.Enabled = False

        End If

        txtCodigo.Text = ""
        pnlDadosProduto.Visible = False
        pnlDadosQuantidades.Visible = False
        pnlDadosCreditos.Visible = False
        pnlBotoes.Visible = False
        dgvItens.Visible = False
        pnlGrid.Visible = False
        pnlIndicadorDeQuitacao.Visible = False
        pnlIndicadorAceitacao.Visible = False

        ' These defaults are set before the Select Case, and several of the cases below then
        ' replace the author index.
        cmbIndicadorAceitacao.SelectedIndex = 0
        cmbAutorEvento.SelectedIndex = 0

        btnLancamento.Enabled = False
        txtLancamento.Enabled = False
        ' If setting the entry-type combo to 0 changes its index, its handler also sets
        ' tipoLancamento to 0 and disables the lookup controls. The direct assignment covers the
        ' case where the index was already 0 and no event fires.
        tipoLancamento = 0
        cmbTipoLancamento.SelectedIndex = 0
        txtLancamento.Text = ""
        txtChaveNFE.Text = ""
        txtStatusEvento.Text = ""

        pnlDataPrevisaoEntrega.Visible = False
        txtDataPrevisaoEntrega.Text = ""

        pnlDadosCreditos.Visible = False

        pnlDadosIBSCBS.Visible = False
        pnlCreditoPresumido.Visible = False

        dgvItens.DataSource = Nothing

        pnlCancelamento.Visible = False

        txtCodigoCancelamento.Text = ""
        txtProtocolo.Text = ""

        txtCreditoPresumido.Text = ""
        txtCodigoCreditoPresumido.Text = ""
        txtBaseCreditoPresumido.Text = ""
        txtAliquotaCreditoPresumidoIBS.Text = ""
        txtAliquotaCreditoPresumidoCBS.Text = ""
        txtValorCreditoPresumidoIBS.Text = ""
        txtValorCreditoPresumidoCBS.Text = ""

        ' All credit columns are hidden first, so only the case matched below can show them.
        ' Events 3 and 12 show the IBS/CBS credit columns, and event 6 shows the presumed-credit
        ' columns.
        Me.dgvItens.Columns("CD_CREDITO_PRESUMIDO").Visible = False
        Me.dgvItens.Columns("VL_BASE_CREDITO_PRESUMIDO_IBS").Visible = False
        Me.dgvItens.Columns("VL_BASE_CREDITO_PRESUMIDO_CBS").Visible = False
        Me.dgvItens.Columns("VL_CREDITO_PRESUMIDO_IBS").Visible = False
        Me.dgvItens.Columns("VL_CREDITO_PRESUMIDO_CBS").Visible = False
        Me.dgvItens.Columns("VL_CREDITO_IBS").Visible = False
        Me.dgvItens.Columns("VL_CREDITO_CBS").Visible = False

        ' Each case matches one position in cmbEvento, so reordering that combo's items changes
        ' which panels appear. For example, index 5 shows only the delivery-date panel and sets
        ' the author to index 1.
        Select Case cmbEvento.SelectedIndex
            Case 1 'Confirmação de Conclusão da Operação
                pnlIndicadorDeQuitacao.Visible = True
                cmbIndicadorQuitacao.SelectedIndex = 1
                cmbAutorEvento.SelectedIndex = 1
            Case 2 'Devolução ou Retorno
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True
            Case 3 'Devolução ou Retorno
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                ' This case differs from case 2 only in adding the credit panel and the two credit
                ' columns.
                pnlDadosCreditos.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True

                Me.dgvItens.Columns("VL_CREDITO_IBS").Visible = True
                Me.dgvItens.Columns("VL_CREDITO_CBS").Visible = True

            Case 4 'Aprovação da Operação com Destaque
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True
                pnlDadosIBSCBS.Visible = True
            Case 5 'Informação sobre Prazo e Previsão de Entrega
                pnlDataPrevisaoEntrega.Visible = True
                cmbAutorEvento.SelectedIndex = 1
            Case 6 'Declaração de Crédito Presumido 
                pnlDadosProduto.Visible = True
                ' The declared-credit event hides the quantities panel even though the product
                ' panel and grid are shown.
                pnlDadosQuantidades.Visible = False
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True
                cmbAutorEvento.SelectedIndex = 2

                pnlCreditoPresumido.Visible = True

                Me.dgvItens.Columns("CD_CREDITO_PRESUMIDO").Visible = True
                Me.dgvItens.Columns("VL_BASE_CREDITO_PRESUMIDO_IBS").Visible = True
                Me.dgvItens.Columns("VL_CREDITO_PRESUMIDO_IBS").Visible = True
                Me.dgvItens.Columns("VL_BASE_CREDITO_PRESUMIDO_CBS").Visible = True
                Me.dgvItens.Columns("VL_CREDITO_PRESUMIDO_CBS").Visible = True

            Case 7 'Declaração de Não Aproveitamento de Crédito
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True
                cmbAutorEvento.SelectedIndex = 1
            Case 8 'Pedido de Apropriação de Crédito
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True
                cmbAutorEvento.SelectedIndex = 2
            Case 9 'Aceitação de Débito Apurado Sistema Conta Corrente IBS 
                cmbAutorEvento.SelectedIndex = 2
                pnlIndicadorAceitacao.Visible = True
                cmbIndicadorAceitacao.SelectedIndex = 1
            Case 10 'Apropriação de Crédito
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True
                cmbAutorEvento.SelectedIndex = 2

            Case 11 'Apropriação de Crédito
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                cmbAutorEvento.SelectedIndex = 2
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True

            Case 12 '10 - Pedido de Apropriação de Crédito - Item com Campo Gerador
                pnlDadosProduto.Visible = True
                pnlDadosQuantidades.Visible = True
                pnlDadosIBSCBS.Visible = True
                pnlDadosCreditos.Visible = True
                pnlBotoes.Visible = True
                dgvItens.Visible = True
                pnlGrid.Visible = True

                Me.dgvItens.Columns("VL_CREDITO_IBS").Visible = True
                Me.dgvItens.Columns("VL_CREDITO_CBS").Visible = True

            Case 13 'Aceitação de Débito / Crédito Apurado Sistema Conta Corrente IBS 
                cmbAutorEvento.SelectedIndex = 6
                pnlIndicadorAceitacao.Visible = True
                cmbIndicadorAceitacao.SelectedIndex = 1
            Case 14 'Aceitação de Débito / Crédito Apurado Sistema Conta Corrente CBS 
                cmbAutorEvento.SelectedIndex = 6
                pnlIndicadorAceitacao.Visible = True
                cmbIndicadorAceitacao.SelectedIndex = 1

            Case 15 'Reversão do Cancelamento da Declaração
                pnlCancelamento.Visible = True

            ' Index 0, and any index not listed above, hides the grid and both indicator panels
            ' and resets the author to its first entry.
            Case Else
                cmbAutorEvento.SelectedIndex = 0

                pnlIndicadorDeQuitacao.Visible = False
                pnlIndicadorAceitacao.Visible = False
                dgvItens.Visible = False
                pnlGrid.Visible = False

        End Select

        ' Lets the form repaint the panel changes before control returns to the caller.
        System.Windows.Forms.Application.DoEvents()

    End Sub 'HabilitaComponentes

    Private Sub cmbEvento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEvento.SelectedIndexChanged

        ' Every change of event resets the fields, so values typed for a previous event are lost.
        Call HabilitaComponentes(False)

    End Sub

    Private Sub btnLancamento_Click(sender As Object, e As EventArgs) Handles btnLancamento.Click

        ' The search form gets a reference to this form and the current tipoLancamento, and
        ' becomes a child of the same MDI parent. Show returns at once, so this handler does not
        ' wait for the search form.
        Dim frmPesquisaNotasEventos As New frmPesquisaNotasEventos With {.frm_Eventos_Reforma_Tributaria = Me, .tipoLancamento = tipoLancamento, .MdiParent = Me.MdiParent}

        frmPesquisaNotasEventos.Show()

    End Sub

    Private Sub cmbTipoLancamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoLancamento.SelectedIndexChanged

        ' The lookup controls are enabled first and turned off again only in the final branch. The
        ' entry text is cleared on every change of type.
        txtLancamento.Enabled = True
        btnLancamento.Enabled = True
        txtLancamento.Text = String.Empty

        ' Index 1 gives tipoLancamento 1 and index 2 gives 2. Index 0, or -1 when nothing is
        ' selected, gives 0 and disables manual entry and search.
        If cmbTipoLancamento.SelectedIndex = 1 Then
            tipoLancamento = 1
        ElseIf cmbTipoLancamento.SelectedIndex = 2 Then
            tipoLancamento = 2
        Else
            tipoLancamento = 0
            txtLancamento.Enabled = False
            btnLancamento.Enabled = False
        End If

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub txtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txtLancamento.Validating

        ' Runs each time focus leaves the field, even when it is empty. The cancellation code is
        ' cleared before Localizar runs, and e.Cancel is never set, so focus always moves on.
        txtCodigoCancelamento.Text = ""

        Call Localizar()

    End Sub

    ''' <summary>
    ''' Comando 0 marks a call from the user or from load, which goes through the button and
    ''' unsaved-changes checks. Any other value skips those checks and goes straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                End If

                ' A disabled Edit button is taken to mean the form is being edited. The user is
                ' asked to save, and Yes calls Gravar(1) before the fields are cleared.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Call Gravar(1)

                    End If

                End If

            End If

            ' Runs with the event that was previously selected. Setting the index to 0 next fires
            ' the handler again, unless the index was already 0.
            HabilitaComponentes()

            cmbEvento.SelectedIndex = 0

            Call Controla_Botoes(1)

            ' The assigned 1 becomes the text "1". If the text actually changes, TextChanged runs
            ' BuscaStatus right away. The next line then sets the label to PENDENTE whatever the
            ' lookup found.
            txtStatus.Text = 1
            lblStatus.Text = "PENDENTE"

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' TextChanged and Validating both run the lookup, so a typed code is looked up on each
    ''' keystroke and once more when focus leaves.
    ''' </summary>
    Private Sub txtStatus_TextChanged(sender As Object, e As EventArgs) Handles txtStatus.TextChanged

        Call BuscaStatus()

    End Sub

    Private Sub txtStatus_Validating(sender As Object, e As CancelEventArgs) Handles txtStatus.Validating

        Call BuscaStatus()

    End Sub

    Private Sub BuscaStatus()

        Try

            ' Empty or non-numeric text never reaches the query. It clears the label and the error
            ' marker instead.
            If IsNumeric(txtStatus.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."

                System.Windows.Forms.Application.DoEvents()

                Dim RsRegistro As New ADODB.Recordset
                Dim mSQL As String

                With RsRegistro

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is placed into the query as a number, so typing 3 looks up
                    ' CD_STATUS = 3.
                    mSQL = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & txtStatus.Text & ""

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRegistro, mSQL)

                    ' Only the query text is cleared here. The recordset stays open until Close
                    ' below.
                    mSQL = ""

                    ' When no row matches, lblStatus is cleared and the error icon is shown.
                    If .RecordCount = 0 Then

                        lblStatus.Text = ""

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtStatus, "Nenhum Status com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    Else

                        ' Only the first row is read, so if several rows share a code, the first
                        ' one returned supplies the description.
                        lblStatus.Text = .Fields("DS_STATUS").Value

                        ' An empty message clears any error icon left by a previous failed lookup.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtStatus, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                RsRegistro = Nothing

            Else

                lblStatus.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtStatus, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' Like the other handlers, a failure is reported and not rethrown. lblStatus then
            ' keeps whatever it held before the failed lookup.
            Call Procedures.Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name, Nothing)

        End Try

    End Sub

End Class
