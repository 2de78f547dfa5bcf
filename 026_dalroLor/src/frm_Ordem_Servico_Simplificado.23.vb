' Handles events for a simplified service order form: focus hints, saving with Enter on the
' internal notes field, vehicle lookup, cancelling, and buttons that hand off to routines for
' generating budgets, orders, labels, copies and notes. The record code shown in lbl_Cod acts as
' shared state: a non-numeric code sends the Enter path through Gravar(0) first, and a numeric one
' sends it through the permission and fiscal coupon checks. The vehicle field checks its code
' against DBO.SEL_ENTIDADES_VEICULOS when it loses focus and fills the vehicle label and the
' related text boxes from the row it finds. Most handlers send any exception to Trata_Erros along
' with the handler's name.
Imports System.ComponentModel
Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Eventos de Tela"
    Private Sub txt_Observacoes_Internas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Observacoes_Internas.GotFocus
        ComFocus(Me, txt_Observacoes_Internas, "Observações Internas.", 0)
    End Sub
    Private Sub txt_Observacoes_Internas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Observacoes_Internas.LostFocus
        SemFocus(Me, txt_Observacoes_Internas, 1)
    End Sub
    Private Sub txt_Observacoes_Internas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Observacoes_Internas.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub ' Se foi Ctrl + <Qualquer Tecla> então Exit Sub
            If e.KeyCode = Keys.Return Then
                ' Marking the key press as handled keeps Enter from reaching the text box as a
                ' typed character.
                e.SuppressKeyPress = True
                ' With no numeric code, the record is saved first; if the label is still not
                ' numeric after Gravar(0), the handler stops there, so the service prompt below is
                ' reached only with a numeric code.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub : End If
                Else
                    ' AndAlso short-circuits, so the Yes/No box (default No) appears only when the
                    ' status is not "7", the X_ALTERAR permission is true and btn_Editar is
                    ' disabled.
                    If ed_Status.Text <> "7" AndAlso TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False AndAlso MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                        If IsNumeric(lbl_Cod.Text) Then
                            Dim NR_CUPOM_FISCAL As String = ""
                            ' Reads NR_CUPOM_FISCAL from TBL_PDV where CD_DAV_OS equals the
                            ' current code; a numeric result means a fiscal coupon is linked, so
                            ' the handler warns, runs Localizar on the same code and leaves
                            ' without calling Gravar.
                            NR_CUPOM_FISCAL = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & lbl_Cod.Text, "", "")
                            If IsNumeric(NR_CUPOM_FISCAL) Then
                                MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & NR_CUPOM_FISCAL, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                If IsNumeric(lbl_Cod.Text) Then
                                    ' Codigo_Pesquisado is set to the current code before
                                    ' Localizar is called, so the lookup runs on this same record.
                                    Codigo_Pesquisado = lbl_Cod.Text
                                    Localizar()
                                End If
                                Exit Sub
                            End If
                        End If
                        Gravar(0)
                    End If
                End If
                ' This is reached whether or not the user agreed to save above; the service prompt
                ' also needs X_Permite_Detalhar_Servico and a disabled btn_Salvar, and it passes
                ' the key event arguments on as plain EventArgs.
                If X_Permite_Detalhar_Servico AndAlso btn_Salvar.Enabled = False AndAlso MsgBox("Deseja Informar os Serviços?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    btn_Detalhamento_Servico_Click(Me, e)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Orcamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Orcamento.Click
        Gera_Orcamento_Dav()
    End Sub
    Private Sub btn_ImprimirEtiquetas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirEtiquetas.Click
        Relatorio(1)
    End Sub
    Private Sub btn_Gerar_Pedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Gerar_Pedido.Click
        Gera_Pedido()
    End Sub
    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub
    Private Sub btn_GerarOrdemDeProducao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GerarOrdemDeProducao.Click
        Gera_Ordem_Producao()
    End Sub

    Private Sub txt_Veiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.GotFocus
        ComFocus(Me, txt_Veiculo, "Código do Veículo.", 0)
    End Sub
    Private Sub txt_Veiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.LostFocus
        SemFocus(Me, txt_Veiculo, 1)
    End Sub
    Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' Each typed character goes to Numeros as its integer character code and is replaced by
        ' the character for the code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Veiculo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' Cd_Campo_Pesq holds the key code that opens the vehicle search, just like the button
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Veiculo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Veiculo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            ' When the field holds the same text as txt_DescCampo, no lookup or error update
            ' happens.
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text reaches the query; empty or other text clears the vehicle label
            ' and its error icon.
            If IsNumeric(txt_Veiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()
                Dim RsVeiculos As New ADODB.Recordset
                Dim up_Where As String
                With RsVeiculos
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount reliable for the zero-row check
                    ' below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    up_Where = "SELECT DS_VEICULO," & _
                                    " NR_QUILOMETRAGEM," & _
                                    " NR_SERIE," & _
                                    " NR_PLACA," & _
                                    " NR_RENAVAM," & _
                                    " NR_ANO_FABRICACAO," & _
                                    " NR_ANO_MODELO," & _
                                    " DS_MARCA_VEICULO," & _
                                    " DS_MODELO_VEICULO," & _
                                    " DS_MARCA_MODELO_VEICULO," & _
                                    " DS_TIPO_MODELO_VEICULO" & _
                               " FROM DBO.SEL_ENTIDADES_VEICULOS" & _
                               " WHERE CD_VEICULO = " & txt_Veiculo.Text
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsVeiculos, up_Where)
                    up_Where = String.Empty
                    ' With no matching vehicle, the error icon is set and e.Cancel keeps focus in
                    ' the field until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label is built in order: description, then " Marca: ", then "
                        ' Modelo: " taken from DS_MODELO_VEICULO or, when that is null, from
                        ' DS_MARCA_MODELO_VEICULO, then " Tipo: "; for example a row with
                        ' description A, brand B, null model, combined model C and type D gives "A
                        ' Marca: B Modelo: C Tipo: D".
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        If Not IsDBNull(.Fields("DS_MARCA_VEICULO").Value) Then lbl_Veiculo.Text = lbl_Veiculo.Text & " Marca: " & .Fields("DS_MARCA_VEICULO").Value
                        If Not IsDBNull(.Fields("DS_MODELO_VEICULO").Value) Then
                            lbl_Veiculo.Text = lbl_Veiculo.Text & " Modelo: " & .Fields("DS_MODELO_VEICULO").Value
                        Else
                            If Not IsDBNull(.Fields("DS_MARCA_MODELO_VEICULO").Value) Then lbl_Veiculo.Text = lbl_Veiculo.Text & " Modelo: " & .Fields("DS_MARCA_MODELO_VEICULO").Value
                        End If
                        If Not IsDBNull(.Fields("DS_TIPO_MODELO_VEICULO").Value) Then lbl_Veiculo.Text = lbl_Veiculo.Text & " Tipo: " & .Fields("DS_TIPO_MODELO_VEICULO").Value
                        ' Null columns leave the text box as it was instead of clearing it, so an
                        ' earlier value stays in place when the new vehicle has no data for that
                        ' column.
                        If Not IsDBNull(.Fields("NR_QUILOMETRAGEM").Value) Then
                            txt_Quilometragem.Text = .Fields("NR_QUILOMETRAGEM").Value
                        End If
                        If Not IsDBNull(.Fields("NR_SERIE").Value) Then
                            txt_NrSerie.Text = .Fields("NR_SERIE").Value
                        End If
                        If Not IsDBNull(.Fields("NR_PLACA").Value) Then
                            txt_NrPlaca.Text = .Fields("NR_PLACA").Value
                        End If
                        If Not IsDBNull(.Fields("NR_RENAVAM").Value) Then
                            txt_NrRenavam.Text = .Fields("NR_RENAVAM").Value
                        End If
                        If Not IsDBNull(.Fields("NR_ANO_FABRICACAO").Value) Then
                            txt_Ano_Fabricacao.Text = .Fields("NR_ANO_FABRICACAO").Value
                        End If
                        If Not IsDBNull(.Fields("NR_ANO_MODELO").Value) Then
                            txt_Ano_Modelo.Text = .Fields("NR_ANO_MODELO").Value
                        End If
                        ' Passing an empty message clears any earlier error icon on the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both the found and not-found
                    ' branches.
                    .Close()
                End With
                RsVeiculos = Nothing
            Else
                lbl_Veiculo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Veiculo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Veiculo.Click
        Try
            ' frm_Nome is set to this form's name before the vehicle search window is opened
            ' through Centra_Pesquisa.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            ' The button sends the key set in Cd_Cancelar, in braces as SendKeys expects, so
            ' cancelling goes through whatever handles that key rather than through separate code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Gerar_Nota_Fiscal_Entrada_Outras_NF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Click
        Try
            ' An entry note is generated only when the third-party purchase note label is empty;
            ' otherwise the user gets an information message.
            If lbl_Nota_Compra_Terceiros.Text = "" Then
                Gera_Nota_Entrada_Outras_NF()
            Else
                MsgBox("Atenção! Não é possível gerar nota de Entrada, existe nota de Terceiros.", vbInformation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Click
        Try
            ' A return note needs either a third-party purchase note or an other-entry note on
            ' screen; if both labels are empty the click does nothing and shows no message.
            If lbl_Nota_Compra_Terceiros.Text <> "" Or lbl_Nota_Entrada_Outras.Text <> "" Then
                Gera_Nota_Devolucao_Outras_NF()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
