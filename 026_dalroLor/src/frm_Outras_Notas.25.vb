' Handles the events of one part of a notes form: the NF-e type, freight-payable value, freight
' code and series fields, the XML viewer, and buttons that open other forms. Each code box uses
' the same cycle. GotFocus calls ComFocus with a hint and LostFocus calls SemFocus. KeyPress
' rewrites the key through Numeros or NumerosD. KeyDown with Cd_Campo_Pesq runs the box's lookup
' button, and Validating checks the text, fills the companion label and sets or clears the
' ErrorProvider message. The record code in lbl_Cod.Text is the shared state, and most actions
' stop while it is not numeric. Gera_Contabilizacao and Gera_Controle_Entrega write through
' CnBanco and report progress in frm_Principal.st_Status.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.AbstractEntity
Imports Mivorio.Empresarial.Entities.EntityServiceFactory
Imports Mivorio.Empresarial.Entities.ModelDAO
Imports Mivorio.Empresarial.Entities.ModelDAO.Impl
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.MercosMobile.Model
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "Finalidade NFE"

    ''' <summary>
    ''' Shows one line per EFinalidadeNFe value, using the text BuscarDescricaoEnumerador returns
    ''' for it, in a single information box.
    ''' </summary>
    Private Sub btn_Finalidade_NFe_Click(sender As Object, e As EventArgs)

        Try
            MsgBox(String.Join(Environment.NewLine, [Enum].GetValues(GetType(EFinalidadeNFe)).Cast(Of EFinalidadeNFe)().Select(Function(v) Mivorio.Empresarial.Utilitarios.UtilitarioEnumerador.BuscarDescricaoEnumerador(v))), MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Every handler reports errors this way, adding the running method's name from
            ' reflection so the message shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

#End Region

#Region "Tipo NFe"
    ''' <summary>
    ''' The hint text and the last argument 1 go to ComFocus; LostFocus passes the same 1 to
    ''' SemFocus.
    ''' </summary>
    Private Sub txt_Tipo_NFe_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_NFe.GotFocus
        Call ComFocus(Me, txt_Tipo_NFe, "Código do Tipo de NF-e.", 1)
    End Sub

    Private Sub txt_Tipo_NFe_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_NFe.LostFocus
        Call SemFocus(Me, txt_Tipo_NFe, 1)
    End Sub

    Private Sub txt_Tipo_NFe_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_NFe.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq shows the same code list as the button,
            ' forwarding sender and the key arguments as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tipo_NFe_Click(sender, e)
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_Tipo_NFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_NFe.KeyPress
        ' Replaces the typed character with the one Numeros returns for its character code; this
        ' handler has no Try, so a failure here is not sent to Trata_Erros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts only numeric text between 1 and 7. Any other text shows an error and clears both the
    ''' box and the label, but e.Cancel is never set, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_Tipo_NFe_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            'Tipo NFe
            'Como já foi modificado o tipo da nota, devemos buscar a partir do código novamente!
            If Not IsNumeric(txt_Tipo_NFe.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo da NF-e é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                txt_Tipo_NFe.Text = ""
                lbl_Tipo_NFe.Text = ""

                Exit Sub
            Else
                If IsNumeric(txt_Tipo_NFe.Text) Then
                    ' The text is compared to integer cases, so it is converted to a number first:
                    ' "03" matches Case 3, while "8" falls to Case Else.
                    Select Case txt_Tipo_NFe.Text
                        Case 1, 2, 3, 4, 5, 6, 7
                        Case Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo da NF-e INVÁLIDA!.", ErrorIconAlignment.MiddleLeft)
                            txt_Tipo_NFe.Text = ""
                            lbl_Tipo_NFe.Text = ""
                            Exit Sub
                    End Select
                End If
            End If

            ' Runs only for a code that passed both checks; the empty message on the next line
            ' removes any earlier error icon.
            lbl_Tipo_NFe.Text = Get_Tipo_NFe(txt_Tipo_NFe.Text)

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Tipo_NFe_Click(sender As Object, e As EventArgs)

        Try
            ' Informational only; nothing is written back to txt_Tipo_NFe.
            MsgBox("1 - NORMAL" & vbNewLine & vbNewLine &
                   "3 - CONTINGÊNCIA - SCAN" & vbNewLine & vbNewLine &
                   "5 - CONTINGÊNCIA - FS DA" & vbNewLine & vbNewLine &
                   "6 - CONTINGÊNCIA - SVC-AN" & vbNewLine & vbNewLine &
                   "7 - CONTINGÊNCIA - SVC-RS", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub
#End Region


#Region "Frete a Pagar"
    Private Sub txt_VlFrete_Conhecimento_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Conhecimento.GotFocus

        Try
            ' This box passes 0 to ComFocus, but its LostFocus passes 1 to SemFocus.
            Call ComFocus(Me, txt_VlFrete_Conhecimento, "Valor do Frete a Pagar.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_VlFrete_Conhecimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_Conhecimento.KeyPress
        ' When Verifica_Itens returns True the key is marked handled and does not reach the box;
        ' the character is still passed through NumerosD.
        e.Handled = Verifica_Itens()
        ' NumerosD gets the key code and the text already in the focused control, which is this
        ' box while it receives keys.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Conhecimento_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Conhecimento.LostFocus

        Try
            Call SemFocus(Me, txt_VlFrete_Conhecimento, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

    Private Sub txt_VlFrete_Conhecimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_Conhecimento.Validating
        Try

            ' Skips formatting when the box holds exactly the txt_DescCampo value.
            If txt_VlFrete_Conhecimento.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_VlFrete_Conhecimento_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete_Conhecimento.TextChanged
        ' Any text change sets X_Alterou_Valores, including changes made from code, not only by
        ' typing.
        X_Alterou_Valores = True
    End Sub

#End Region

#Region "Visualizar XML"
    Private Sub btn_NFe_VisualizarXML_Click(sender As Object, e As EventArgs) Handles btn_NFe_VisualizarXML.Click
        Try
            ' No XML can be opened until the record has a numeric code.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Dim New_NFE As New nfe

            ' txtSintegra "62" opens the NFPS XML with both flags True. Otherwise status "4" opens
            ' the XML with type 0 and then its cancellation XML, and any other status opens the
            ' Envio XML.
            If txtSintegra.Text = "62" Then
                Call New_NFE.Abrir_XML(lbl_Cod.Text, ed_NFE.Text, nfe.Tipo.NFPS, True, True)
            Else
                If ed_Status.Text <> "4" Then
                    Call New_NFE.Abrir_XML(lbl_Cod.Text, ed_NFE.Text, nfe.Tipo.Envio, True, False)
                Else
                    Call New_NFE.Abrir_XML(lbl_Cod.Text, ed_NFE.Text, 0, True, False)
                    Call New_NFE.Abrir_XML_Cancelamento(lbl_Cod.Text, ed_NFE.Text, 0, True)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
#End Region

    Private Sub Gera_Contabilizacao()

        Try
            ' Every guard must pass, including the X_Contabilizar flag; otherwise the method
            ' returns without touching the status bar.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(ed_Filial.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
            If Not X_Contabilizar Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
            ' DoEvents lets the status text paint before the accounting call blocks the UI thread.
            Application.DoEvents()

            ' IIf evaluates both enum values and returns Object, hence the CType. Operation
            ' "ENTRADA" maps to NotaFiscalDevolucao, and any other text maps to
            ' NotaFiscalProdutoPrestacaoServicos.
            Dim cod_origem = CType(IIf(lbl_Operacao.Text = "ENTRADA", Mivorio.Empresarial.Enumerador.OrigemContabilizacao.NotaFiscalDevolucao, Mivorio.Empresarial.Enumerador.OrigemContabilizacao.NotaFiscalProdutoPrestacaoServicos), Mivorio.Empresarial.Enumerador.OrigemContabilizacao)

            Dim objContabilizacao As jalneMex.Contabilizacao.Contabilizacao =
                New jalneMex.Contabilizacao.Contabilizacao(CnBanco, cod_origem, ToInteger(lbl_Cod.Text, 0))

            objContabilizacao.ProcessarLancamento()

            frm_Principal.st_Status.Text = "Contabilização Efetuada Com Sucesso."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

    Private Sub Gera_Controle_Entrega()

        Try
            ' Future delivery with NrTipoEntrega 3 leaves without inserting rows or changing the
            ' status bar. With And, both sides are evaluated even when X_Entrega_Futura is False.
            If X_Entrega_Futura And NrTipoEntrega = 3 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Débitos do Lançamento."
            Application.DoEvents()

            ' Future delivery with type 2 writes credit rows. Every other case, such as future
            ' delivery with type 1 or no future delivery, writes debit rows, but only when
            ' X_GERA_DEBITO_ENTREGA is set.
            If X_Entrega_Futura And NrTipoEntrega = 2 Then

                ' Copies every row the view returns for this note. NR_QUANTIDADE fills both
                ' NR_QUANTIDADE_CREDITO and NR_QUANTIDADE_VENDIDA, the current user fills both
                ' user columns, and the view's CD_ID goes to CD_ID_ITEM.
                CnBanco.Execute("INSERT INTO dbo.TBL_CONTROLE_ENTREGAS(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       DS_ORIGEM, CD_TRANSPORTADOR, DS_HISTORICO, DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_CREDITO, VL_LANCAMENTO, NR_QUANTIDADE_VENDIDA, CD_OUTRAS_NOTAS, CD_ID_ITEM) " &
                                "SELECT                                CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_ORIGEM, CD_TRANSPORTADOR, DS_CME,       DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE,         VL_LANCAMENTO, NR_QUANTIDADE,         CD_NOTA        , CD_ID      " &
                                "FROM DBO.SEL_GERA_CONTROLE_ENTREGA_OUTRAS_NOTAS WHERE CD_NOTA = " & CLng(lbl_Cod.Text))
                frm_Principal.st_Status.Text = "Créditos Gerados com Sucesso."
            Else
                If X_GERA_DEBITO_ENTREGA Then

                    ' Unlike the credit insert, this fills NR_QUANTIDADE_DEBITO from the view's
                    ' own debit column, keeps NR_QUANTIDADE as the sold quantity and sets no
                    ' CD_ID_ITEM.
                    CnBanco.Execute("INSERT INTO dbo.TBL_CONTROLE_ENTREGAS(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       DS_ORIGEM, CD_TRANSPORTADOR, DS_HISTORICO, DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_DEBITO, VL_LANCAMENTO, NR_QUANTIDADE_VENDIDA, CD_OUTRAS_NOTAS) " &
                                    "SELECT                                CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_ORIGEM, CD_TRANSPORTADOR, DS_CME,       DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_DEBITO, VL_LANCAMENTO, NR_QUANTIDADE,         CD_NOTA         " &
                                    "FROM DBO.SEL_GERA_CONTROLE_ENTREGA_OUTRAS_NOTAS WHERE CD_NOTA = " & CLng(lbl_Cod.Text))
                    frm_Principal.st_Status.Text = "Débitos Gerados com Sucesso."
                Else
                    frm_Principal.st_Status.Text = ""
                End If
            End If
            ' Each path sets its own message; when nothing was inserted the status bar is
            ' cleared.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

    Private Sub btn_Receituario_Click(sender As Object, e As EventArgs) Handles btn_Receituario.Click

        Try
            ' Nothing happens unless VerificarExistenciaReceitasCrea returns True for the current
            ' branch code.
            If Not VerificarExistenciaReceitasCrea(Codigo_Filial) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then
                ' An unsaved record is saved first; if it still has no numeric code afterwards,
                ' the save did not produce one and the prescriptions form is not opened.
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' With alter permission and btn_Editar disabled, the user is asked whether to save
                ' before the prescriptions form opens; a No answer opens it without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If

                End If
            End If

            frm_Nome = Me.Name

            ' frm_Nome is set just before each Centra_Pesquisa call; here it is the plain form
            ' name.
            Call Centra_Pesquisa(frm_Receituarios, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub


    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub txt_Frete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            If txt_Frete.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub
            End If

            ' The txt_DescCampo check comes after the empty check, so an empty box always gets the
            ' required-code error.
            If txt_Frete.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim TbDados As New Recordset
                Dim X_SQL As String
                With TbDados
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count that the
                    ' not-found check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_SQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & CLng(txt_Frete.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDados, X_SQL)

                    X_SQL = ""

                    ' Only an unknown code sets e.Cancel, keeping focus in the box. Empty or
                    ' non-numeric text shows an error but lets focus leave.
                    If TbDados.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = TbDados.Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                ' The recordset is closed before its reference is dropped.
                TbDados = Nothing
            Else
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub btn_Frete_Click(sender As Object, e As EventArgs)
        Try
            ' The "_Frete" suffix tells the shared frm_PesqPadrao search form apart from other
            ' callers that set frm_Nome to the plain form name.
            frm_Nome = Me.Name & "_Frete"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves two buttons and a menu item. After the NF-e search form is shown, the
    ''' current record is reloaded by setting Codigo_Pesquisado to its code and calling Localizar.
    ''' </summary>
    Private Sub btn_ReferenciarNFe_Click(sender As Object, e As EventArgs) Handles btn_ReferenciarNFe.Click, btn_Detalhamento_Referenciar_NFe.Click, ReferenciarDFeEntesGovernamentaisToolStripMenuItem.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqNFe, "", False, False)

            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Ajustar_Click(sender As Object, e As EventArgs) Handles btn_Ajustar.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        ' Adjustment is refused for unsaved records and for records whose status is
        ' CartaCorrecaoAutorizada or CancelamentoAutorizado.
        If _statusLancamento = EStatusLancamento.CartaCorrecaoAutorizada OrElse (_statusLancamento = EStatusLancamento.CancelamentoAutorizado) Then Exit Sub

        Call Centra_Detalhamento_Sem_Maximizar(frm_Outras_Notas_Ajuste, 1)

        ' Reloads the current record after the adjustment form is shown, the same way the
        ' reference handler does.
        Codigo_Pesquisado = lbl_Cod.Text

        Call Localizar()
    End Sub

    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try

            ' Same lookup pattern as the other code boxes: the search key runs btn_SerieNF_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SerieNF_Click(sender, e)
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
ex)
        End Try
    End Sub

End Class
