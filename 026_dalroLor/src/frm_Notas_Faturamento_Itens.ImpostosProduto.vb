' Product and tax side of the items screen. Get_Impostos copies the customer's tax grid into the
' tax fields and then pushes those fields into the calculation baselines through the Obter calls.
' DefinirCodigoLoteValidacaoProduto switches the lot fields through _loteServico. The product
' search button reruns the product validation so a chosen product goes through the same path as a
' typed one, and txt_CME_Validating checks the operation code against TBL_CME with a query chosen
' by the user and company settings.
Imports System.ComponentModel

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the operation code and the ICMS fields of the product from the first row of the tax
    ''' grid for the invoice's customer; PIS and COFINS take the grid rate only when it is positive.
    ''' Pass True when the operation code was already chosen, so it is kept. Without a grid row the
    ''' ICMS rate comes from Get_Aliquota_ICMS. A non-numeric product leaves every field unchanged.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean)
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' Rates are reset first, so a previous product's PIS or COFINS does not carry over
            ' when the grid has no row or a non-positive rate.
            Al_PIS = 0
            Al_COFINS = 0

            Dim Ds_Grade_Tributaria As DataSet = Get_Grade_Tributaria(Me, "", ed_Cliente.Text, txt_Produto.Text, Ds_UF_Entidade, False, 0, 0)

            ' Cleared so the note of an earlier product is not appended to the observation for
            ' this one.
            Ds_OBS_Grade_Tributaria = ""

            If Ds_Grade_Tributaria.Tables.Count > 0 AndAlso Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then

                With Ds_Grade_Tributaria.Tables(0).Rows(0)

                    If Not X_Buscou_CME Then
                        If IsNumeric(.Item("CD_CME_SAIDA").ToString) Then
                            txt_CME.Text = .Item("CD_CME_SAIDA").ToString
                            lbl_CME.Text = .Item("DS_CME_SAIDA").ToString
                        End If
                    End If

                    ' A positive reduction in the grid wins; otherwise Validar_Reducao decides
                    ' from the product and the field's current text.
                    If CDbl(.Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        txt_PrReducao.Text = .Item("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        txt_PrReducao.Text = Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                    End If

                    txt_PrMargem_ST.Text = .Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    txt_Aliquota_ICMS.Text = .Item("AL_ICMS").ToString
                    txt_AliquotaICMS_ST.Text = .Item("AL_ICMS_SUBST").ToString

                    If CDbl(.Item("AL_PIS").ToString) > 0 Then Al_PIS = .Item("AL_PIS").ToString
                    If CDbl(.Item("AL_COFINS").ToString) > 0 Then Al_COFINS = .Item("AL_COFINS").ToString

                    Ds_OBS_Grade_Tributaria = Trim(.Item("DS_OBSERVACOES").ToString)
                End With

                ' A note already present in the observation is not added again.
                If Ds_OBS_Grade_Tributaria <> "" AndAlso Not txt_OBS.Text.Contains(Ds_OBS_Grade_Tributaria) Then
                    If Trim(txt_OBS.Text) = "" Then
                        txt_OBS.Text = Ds_OBS_Grade_Tributaria
                    Else
                        ' Example: an observation "A" and a grid note "B" become "A, B".
                        txt_OBS.Text = txt_OBS.Text & ", " & Ds_OBS_Grade_Tributaria
                    End If
                End If

            Else
                ' Without a grid row the ST margin and ST rate fields keep whatever they held
                ' before.
                txt_PrReducao.Text = Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                Call Get_Aliquota_ICMS()
            End If

            ' The calculation baselines take what the fields hold now.
            ObterAliquotaIcmsStInterno(Val(txt_AliquotaICMS_ST.Text))
            ObterAliquotaMargemStInterno(Val(txt_PrMargem_ST.Text))
            ObterReducaoIcms(Val(txt_PrReducao.Text))
            ' txt_PrReducaoST is never set in this method, so its current content is passed on;
            ' Val gives 0 for empty or non-numeric text.
            ObterReducaoIcmsSt(Val(txt_PrReducaoST.Text))
            ObterAliquotaIcms(Val(txt_Aliquota_ICMS.Text))

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the lot fields for a product under lot control and suggests the lot with open
    ''' quantity for the customer; otherwise disables them and clears the lot's error mark.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object, e As Object)
        ' Every lot call below uses the product code that VerificarCodigoBarras returns for the
        ' typed text.
        Dim CodigoProduto = VerificarCodigoBarras(txt_Produto.Text)
        _loteServico.ValidarHabilitacaoLoteMaterial(CodigoProduto, lkb_Lote, txt_Lote, lbl_Lote, btn_Lote, False)
        If _loteServico.UsaControleLote(CodigoProduto) Then
            txt_Lote.Enabled = True
            btn_Lote.Enabled = True
            ' Val makes a non-numeric customer field 0 instead of raising an error.
            Dim codigoCliente As Integer = CInt(Val(ed_Cliente.Text))
            Dim qtdLoteAberto As Integer = _loteServico.ObterIndicacaoCodigoLote(CodigoProduto, codigoCliente, Nothing, False)
            ' When GravacaoAutomaticaLote is set, the lot field is left as it is and is not
            ' validated here.
            If Not GravacaoAutomaticaLote Then
                ' A result of zero or less leaves the field empty; otherwise the number itself is
                ' written into the field.
                txt_Lote.Text = If(qtdLoteAberto > 0, qtdLoteAberto, "")
                ' The lot validation is called directly so its error mark is updated without the
                ' user leaving the field.
                txt_Lote_Validating(sender, New CancelEventArgs)
            End If
        Else
            txt_Lote.Enabled = False
            btn_Lote.Enabled = False
            ' Clears any error left by a previous product that used lots.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Opens the product search; a product brought back is validated like a typed one.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome holds this form's name while the search is open.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ' Only numeric text left in the product field is validated, so a search that brings
            ' nothing back does not trigger it.
            If IsNumeric(txt_Produto.Text) Then
                txt_Produto_Validating(txt_Produto, New CancelEventArgs)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the sales operation code (transaction 2, billing, active, of the company, within
    ''' the user's or group's allowed codes) and shows its description.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            ' An empty code marks an error but does not cancel, so focus can still leave the
            ' field.
            If Trim(Me.txt_CME.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_CME.Text = ""
            ElseIf Me.txt_CME.Text <> txt_DescCampo Then
                If IsNumeric(Me.txt_CME.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst_CMC As New ADODB.Recordset, Sql As String
                    ' 1 when the company limits the operation codes to those allowed to the user.
                    Dim Usa_Controle_Natureza_Estoque As Byte = If(retornarValorConsulta(Of Boolean)("SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & CLng(Codigo_Empresa), False, False), 1, 0)
                    With Rst_CMC
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' With Codigo_Usuario 0 the query drops the active and billing filters and
                        ' the allowed-codes join, checking only transaction and company.
                        If Codigo_Usuario <> 0 Then
                            If Usa_Controle_Natureza_Estoque = 0 Then
                                Sql = "SELECT DS_CME " & _
                                      "FROM DBO.TBL_CME " & _
                                      "WHERE CD_CME = " & Me.txt_CME.Text & " " & _
                                      "AND (X_ATIVO  = 1) " & _
                                      "AND (CD_TRANSACAO = 2) " & _
                                      "AND (X_FATURAMENTO = 1) " & _
                                      "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                ' A numeric group code checks the group's allowed codes; otherwise
                                ' the user's own list is used.
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                          "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                          "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") " & _
                                          "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & Me.txt_CME.Text & ") " & _
                                          "AND (dbo.TBL_CME.CD_TRANSACAO = 2) " & _
                                          "AND (X_FATURAMENTO = 1) " & _
                                          "AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                                Else
                                    Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                          "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                          "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") " & _
                                          "AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & Me.txt_CME.Text & ") " & _
                                          "AND (dbo.TBL_CME.CD_TRANSACAO = 2) " & _
                                          "AND (X_FATURAMENTO = 1) " & _
                                          "AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                                End If
                            End If
                        Else
                            Sql = "SELECT DS_CME " & _
                                  "FROM DBO.TBL_CME " & _
                                  "WHERE CD_CME = " & Me.txt_CME.Text & " " & _
                                  "AND (CD_TRANSACAO = 2) " & _
                                  "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_CMC, Sql)
                        Sql = String.Empty
                        ' No row means the code fails the chosen filters; cancelling keeps focus
                        ' in the field.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' DS_CME is returned by all three queries, so the description is read
                            ' the same way whichever one ran.
                            Me.lbl_CME.Text = .Fields("DS_CME").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst_CMC = Nothing
                    End With
                Else
                    ' Non-numeric text is flagged but not cancelled, unlike an unknown numeric
                    ' code.
                    Me.lbl_CME.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
