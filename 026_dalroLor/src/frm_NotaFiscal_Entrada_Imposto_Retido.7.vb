' Wires up the form's events: load-time setup, a save prompt when closing, focus and key filtering
' for the entry boxes, lookup of a stock nature code, recalculation of each retained tax when its
' base value is validated, and opening a grid item. Data for a nature code goes from txt_CME
' through a query on TBL_CME into the IRRF, PIS, COFINS and CSLL code and rate boxes. The toolbar
' buttons do no work of their own; each sends the key for its shortcut code, so a click takes the
' same path as that keystroke. Every base-value box follows one pattern: do nothing when its text
' equals txt_DescCampo, otherwise recalculate that tax and then call Formata_Campos. Shared values
' such as frm_Nome, Codigo_Pesquisado and Linha_Atual are set here before the calls that come
' after them.
Imports System.Text
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.DBO
Imports dalroLor.Procedures

Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits Form

    ''' <summary>
    ''' The load steps run in order inside one Try. If any step throws, Trata_Erros is called and
    ''' the remaining steps are skipped, including the IoC resolution of _ioc at the end.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Imposto_Retido_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _repositorio = RepositorioBaseEmpresarial.ObterInstancia()

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Both form-level recordsets are bound to the shared connection, with client-side
            ' cursors, before Novo(0) is called.
            TbNFEntradaItens.ActiveConnection = ConexaoBd.CnBanco
            TbNFEntradaItens.CursorLocation = CursorLocationEnum.adUseClient

            TbNFEntrada_Total.ActiveConnection = ConexaoBd.CnBanco
            TbNFEntrada_Total.CursorLocation = CursorLocationEnum.adUseClient

            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Empresa()

            Novo(0)

            ' These four controls are disabled after Novo(0) has run. Whatever state Novo leaves
            ' them in, the form finishes loading with the PIS and COFINS code boxes and their
            ' buttons disabled.
            btn_PIS.Enabled = False
            txt_PIS.Enabled = False
            txt_Cofins.Enabled = False
            btn_Cofins.Enabled = False

            _ioc = IoC.Kernel.[Get](Of BancoContexto)()
        Catch ex As Exception
            ' The message passed on includes the handler name from reflection, so each reported
            ' error names the event where it happened. Every handler in the form uses this same
            ' pattern.
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Imposto_Retido_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt appears only for users whose permission row allows changes, and only
            ' while btn_Editar is disabled. The code treats that state as a record being edited
            ' and not yet saved.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open. Yes saves with Gravar(0), No discards, and Cancel stops the close.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbDefaultButton3 + vbYesNoCancel, My.Application.Info.Title)
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form disposes itself only when the MDI parent is closing;
                            ' in any other close the closing simply continues.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case vbCancel
                            ' Exit Sub skips the error-provider check below, so this cancel is not
                            ' overwritten.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' This assignment replaces e.Cancel after Yes or No. Even after Gravar(0), the
                ' form stays open whenever Verifica_ErrorProvider returns True. Users without
                ' change permission skip both the prompt and this check.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        Try
            ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        Try
            SemFocus(Me, txt_CME, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as clicking btn_CME.
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' The typed character is replaced by the code that Numeros returns for it, so that
        ' function alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the nature code and fills the retained-tax codes and rates from TBL_CME. Only an
    ''' unknown code sets e.Cancel. Empty or non-numeric text shows an error but still lets focus
    ''' leave the box.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_CME.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Not IsNumeric(txt_CME.Text) Then
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Naturezada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' DoEvents lets the status bar repaint with the waiting message before the query holds
            ' the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."
            Application.DoEvents()

            Dim tb_NatEstoque As New Recordset

            With tb_NatEstoque
                .ActiveConnection = ConexaoBd.CnBanco
                ' With ADO, a client-side cursor reports the real RecordCount that is tested
                ' below. A server-side forward-only cursor would report -1, and the zero test
                ' would never match.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' 248 is only the starting capacity; the StringBuilder grows if the query text is
            ' longer.
            Dim str_Sql As New StringBuilder(248)

            str_Sql.AppendLine("SELECT ")
            str_Sql.AppendLine("	    DS_CME, ")
            str_Sql.AppendLine("	    CD_IMPOSTO_RETIDO_IRRF, ")
            str_Sql.AppendLine("	    VL_VARIACAO_IRRF, ")
            str_Sql.AppendLine("	    CD_IMPOSTO_RETIDO_PIS, ")
            str_Sql.AppendLine("	    VL_VARIACAO_PIS, ")
            str_Sql.AppendLine("	    CD_IMPOSTO_RETIDO_COFINS, ")
            str_Sql.AppendLine("	    VL_VARIACAO_COFINS, ")
            str_Sql.AppendLine("	    CD_IMPOSTO_RETIDO_CSLL, ")
            str_Sql.AppendLine("	    VL_VARIACAO_CSLL ")
            str_Sql.AppendLine("FROM DBO.TBL_CME ")
            str_Sql.AppendLine($"	    WHERE CD_CME = {txt_CME.Text}")

            ' The method name and form name are passed along with the SQL, the same pair used when
            ' errors are reported.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_NatEstoque, str_Sql.ToString())

            With tb_NatEstoque
                ' A RecordCount of 0 means no row exists for this code: the error is shown and
                ' focus is held in txt_CME.
                If .RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    '-- Cancela
                    e.Cancel = True
                Else
                    lbl_CME.Text = tb_NatEstoque.Fields("DS_CME").Value

                    ' IsNumeric returns False for a Null field, so a missing withholding code
                    ' leaves the box blank instead of raising a conversion error. The PIS, COFINS
                    ' and CSLL codes below follow the same rule.
                    If IsNumeric(tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_IRRF").Value) = False Then
                        txt_IRRF.Text = ""
                    Else
                        txt_IRRF.Text = tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_IRRF").Value
                    End If

                    ' A zero or Null rate is shown blank, not as "0".
                    If Not IsNumeric(tb_NatEstoque.Fields("VL_VARIACAO_IRRF").Value) OrElse CDbl(tb_NatEstoque.Fields("VL_VARIACAO_IRRF").Value) = 0 Then
                        txt_Imposto_IRRF.Text = ""
                    Else
                        ' This line is reached only for a nonzero numeric rate, because OrElse
                        ' above stops CDbl from ever being applied to Null. For example, a stored
                        ' 1.5 is shown as 1.5, while 0 gives a blank box. The PIS, COFINS and CSLL
                        ' rates repeat this test.
                        txt_Imposto_IRRF.Text = tb_NatEstoque.Fields("VL_VARIACAO_IRRF").Value
                    End If

                    If IsNumeric(tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_PIS").Value) = False Then
                        txt_PIS.Text = ""
                    Else
                        txt_PIS.Text = tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_PIS").Value
                    End If

                    If Not IsNumeric(tb_NatEstoque.Fields("VL_VARIACAO_PIS").Value) OrElse CDbl(tb_NatEstoque.Fields("VL_VARIACAO_PIS").Value) = 0 Then
                        txt_Imposto_PIS.Text = ""
                    Else
                        txt_Imposto_PIS.Text = tb_NatEstoque.Fields("VL_VARIACAO_PIS").Value
                    End If

                    If IsNumeric(tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_COFINS").Value) = False Then
                        txt_Cofins.Text = ""
                    Else
                        txt_Cofins.Text = tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_COFINS").Value
                    End If

                    If Not IsNumeric(tb_NatEstoque.Fields("VL_VARIACAO_COFINS").Value) OrElse CDbl(tb_NatEstoque.Fields("VL_VARIACAO_COFINS").Value) = 0 Then
                        txt_Imposto_Cofins.Text = ""
                    Else
                        txt_Imposto_Cofins.Text = tb_NatEstoque.Fields("VL_VARIACAO_COFINS").Value
                    End If

                    If IsNumeric(tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_CSLL").Value) = False Then
                        txt_CSLL.Text = ""
                    Else
                        txt_CSLL.Text = tb_NatEstoque.Fields("CD_IMPOSTO_RETIDO_CSLL").Value
                    End If

                    If Not IsNumeric(tb_NatEstoque.Fields("VL_VARIACAO_CSLL").Value) OrElse CDbl(tb_NatEstoque.Fields("VL_VARIACAO_CSLL").Value) = 0 Then
                        txt_Imposto_CSLL.Text = ""
                    Else
                        txt_Imposto_CSLL.Text = tb_NatEstoque.Fields("VL_VARIACAO_CSLL").Value
                    End If

                    ' Once the code is found, Provider_Erro is called for txt_CME with an empty
                    ' message.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed on both branches. If an exception is raised after it
                ' opens, Close is skipped and control goes straight to Trata_Erros.
                .Close()
            End With

            tb_NatEstoque = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        Try
            ' The shared frm_Nome is set to this form's name before frm_PesqCME opens, so the
            ' caller is recorded by the time the search window appears.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The key description for the shortcut code is wrapped in braces and sent with
            ' SendKeys. For example, if Busca_Descricao_Tecla returned F2, the string sent would
            ' be {F2}. Every toolbar button below does the same with its own code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_VlBase_ISSQN_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_ISSQN.GotFocus
        ' The GotFocus and LostFocus handlers of the base boxes, except txt_VlBase_PIS LostFocus,
        ' have no Try. An exception from ComFocus or SemFocus there is not routed to Trata_Erros,
        ' unlike in the txt_CME handlers.
        ComFocus(Me, txt_VlBase_ISSQN, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlBase_ISSQN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_ISSQN.KeyPress
        ' NumerosD also receives the active control's current text, so whether a key is accepted
        ' can depend on what the box already holds. The same filter is used by every base-value
        ' box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_ISSQN_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_ISSQN.LostFocus
        SemFocus(Me, txt_VlBase_ISSQN, 1)
    End Sub

    Private Sub txt_VlBase_ISSQN_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_ISSQN.Validating
        Try
            If txt_VlBase_ISSQN.Text = txt_DescCampo Then Exit Sub

            ' Comparing the text with 0 converts it to a number. Empty or non-numeric text is not
            ' compared, and the ISSQN value is still recalculated. The error icon is cleared only
            ' for a positive base, unlike INSS, which clears it for any value.
            If IsNumeric(txt_VlBase_ISSQN.Text) AndAlso CDbl(txt_VlBase_ISSQN.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlBase_ISSQN, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The ISSQN value is recalculated whether or not the base passed the positive test
            ' above. Formata_Campos runs only after the recalculation.
            CalcularValorISSQN()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_VlBase_INSS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_INSS.GotFocus
        ComFocus(Me, txt_VlBase_INSS, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_VlBase_INSS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_INSS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_INSS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_INSS.LostFocus
        SemFocus(Me, txt_VlBase_INSS, 1)
    End Sub

    Private Sub txt_VlBase_INSS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_INSS.Validating
        Try
            If txt_VlBase_INSS.Text = txt_DescCampo Then Exit Sub

            ' For INSS, Provider_Erro is called with an empty message for any text, empty or zero
            ' included, before the recalculation.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlBase_INSS, "", ErrorIconAlignment.MiddleLeft)

            CalcularValorINSS()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' These four handlers are named VlTotal, but their Handles clauses bind them to
    ''' txt_VlBase_IRRF.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_IRRF.GotFocus
        ComFocus(Me, txt_VlBase_IRRF, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_IRRF.LostFocus
        SemFocus(Me, txt_VlBase_IRRF, 1)
    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_IRRF.Validating
        Try
            ' The IRRF, PIS, COFINS and CSLL base boxes make no Provider_Erro call when they
            ' validate; they only recalculate and format.
            If txt_VlBase_IRRF.Text = txt_DescCampo Then Exit Sub

            CalcularValorIRRF()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_VlBase_PIS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_PIS.GotFocus
        ComFocus(Me, txt_VlBase_PIS, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_VlBase_PIS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_PIS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_PIS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_PIS.LostFocus
        Try
            ' This is the only LostFocus among the base boxes that wraps SemFocus in Try.
            SemFocus(Me, txt_VlBase_PIS, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_VlBase_PIS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_PIS.Validating
        Try
            If txt_VlBase_PIS.Text = txt_DescCampo Then Exit Sub

            CalcularValorPis()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_VlBase_Cofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Cofins.GotFocus
        ComFocus(Me, txt_VlBase_Cofins, "Aliquota de IPI.", 0)
    End Sub

    Private Sub txt_VlBase_Cofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_Cofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_Cofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Cofins.LostFocus
        SemFocus(Me, txt_VlBase_Cofins, 1)
    End Sub

    Private Sub txt_VlBase_Cofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Cofins.Validating
        Try
            If txt_VlBase_Cofins.Text = txt_DescCampo Then Exit Sub
            CalcularValorCofins()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    Private Sub txt_VlBase_CSLL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_CSLL.GotFocus
        ComFocus(Me, txt_VlBase_CSLL, "Percentual de Redução da Base de Calculo do ICMS.", 0)
    End Sub

    Private Sub txt_VlBase_CSLL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_CSLL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_CSLL.LostFocus
        SemFocus(Me, txt_VlBase_CSLL, 1)
    End Sub

    Private Sub txt_VlBase_CSLL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_CSLL.Validating
        Try
            If txt_VlBase_CSLL.Text = txt_DescCampo Then Exit Sub

            CalcularValorCSLL()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item in the current row. Its CD_ITEM goes to the shared Codigo_Pesquisado and its
    ''' row index to Linha_Atual, and both are set before Localizar is called.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid exits early, so CurrentRow is never read when there are no rows.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' CLng throws on a Null or non-numeric CD_ITEM. The handler then ends in Trata_Erros,
            ' and Localizar does not run.
            Variaveis.Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, vbNullString)
        End Try
    End Sub
End Class
