' Maintains promotional prices for materials through one shared ADO recordset,
' TbMateriais_Promocao_Itens. Gravar validates the form and writes one row to
' TBL_MATERIAIS_PROMOCAO for each payment-method code. It then either clears the form or reloads
' the saved row through Localizar. Localizar reopens that recordset on SEL_MATERIAIS_PROMOCAO for
' Codigo_Pesquisado and copies the columns into the controls, leaving the row current so a later
' Gravar can edit it in place. Novo resets the form for a new entry and carries over the
' promotion, dates, branch and discount; with Comando 2 it also closes the recordset so the next
' save adds a row.
Partial Public Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Exits when the Save button is disabled, so the Gravar(0) call in Novo writes nothing
            ' unless the form is in an editable state.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            Formata_Campos()
            ' Each failed check only marks its control in the shared ErrorProvider, and nothing
            ' stops until Verifica_ErrorProvider runs, so every missing field is flagged in one
            ' pass.
            If Not IsDate(txt_DtInicio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Início da Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFim.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data do Fim da Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' CDbl throws on empty or non-numeric text, so a blank value goes to the Catch block
            ' instead of getting a field error.
            If CDbl(txt_VlPromocao.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao, "O Valor Promocional do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The date order is checked only after both dates have passed IsDate, so these CDate
            ' calls cannot fail. For example, a start of 10/05 and an end of 01/05 flags txt_DtFim
            ' and returns without the summary MsgBox.
            If CDate(txt_DtInicio.Text) > CDate(txt_DtFim.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data do Início da Promoção não pode ser Superior a Data do Fim.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Stays empty when the branch is not numeric, so Pesquisa_Produto_Promocao gets an
            ' empty branch code instead of an invalid one.
            Dim Cd_Filial As String = ""
            If IsNumeric(txt_Filial.Text) Then
                Cd_Filial = txt_Filial.Text
            End If

            If txt_Produto.Text <> "" Then
                Dim cd_Pre_Existente As String = Pesquisa_Produto_Promocao(CDate(txt_DtInicio.Text), CDate(txt_DtFim.Text), CInt(txt_Produto.Text), Cd_Filial)
                ' The duplicate warning appears only for a new record, when lbl_ID holds no ID. A
                ' non-empty result means a matching promotion exists, and since No is the default
                ' button, pressing Enter cancels the save.
                If Not IsNumeric(lbl_ID.Text) AndAlso Not cd_Pre_Existente = "" Then
                    If MsgBox("Já existe lançamento com os parâmetros atuais, Código: " & cd_Pre_Existente & " deseja cadastrar novo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Ls_Sql As String = ""
            Dim ItensFrPagto As String() = Nothing
            ' Defaults to 1 so a single row is written when no payment method is given. With
            ' "1;3;7" the split gives nCount = 3, and the loop writes three rows.
            Dim nCount As Integer = 1

            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ItensFrPagto = txt_FrPagto.Text.Split(";"c)
                nCount = ItensFrPagto.Count
            End If

            For i As Integer = 0 To nCount - 1
                With TbMateriais_Promocao_Itens
                    ' State 0 means closed. This opens a query on CD_ID = 0 that serves as the
                    ' target for AddNew. When Localizar has already opened the recordset on the
                    ' view (State 1), that recordset is reused instead, which is what lets the
                    ' first pass update the loaded row.
                    If .State = 0 Then
                        Ls_Sql = "SELECT * " & _
                                    "FROM DBO.TBL_MATERIAIS_PROMOCAO " & _
                                    "WHERE (CD_ID = 0)"
                        .Open(Ls_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Ls_Sql = String.Empty
                    End If

                    ' AddNew runs for a new promotion and for every pass after the first. When
                    ' lbl_ID holds an ID, the first pass is written onto the row Localizar left
                    ' current in the recordset.
                    If Not IsNumeric(lbl_ID.Text) OrElse i > 0 Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If

                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' These three CDbl conversions throw on blank text. The Catch block then
                    ' cancels the pending AddNew or edit.
                    .Fields("VL_PROMOCIONAL").Value = CDbl(txt_VlPromocao.Text)
                    .Fields("PR_MAXIMO_DESCONTO").Value = CDbl(txt_PrMaximoDesconto_Produto_Promocao.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                    .Fields("DT_INICIO").Value = txt_DtInicio.Text
                    .Fields("DT_FIM").Value = txt_DtFim.Text

                    ' Branch and company are always set or cleared together, so a row never
                    ' carries a company without a branch.
                    If IsNumeric(txt_Filial.Text) Then
                        .Fields("CD_FILIAL").Value = txt_Filial.Text
                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    Else
                        .Fields("CD_FILIAL").Value = DBNull.Value
                        .Fields("CD_EMPRESA").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Produto.Text) Then
                        .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    Else
                        .Fields("CD_MATERIAL").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_SubGrupo.Text) Then
                        .Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
                    Else
                        .Fields("CD_SUBGRUPO").Value = DBNull.Value
                    End If

                    If Not ItensFrPagto Is Nothing Then
                        ' Pass i writes the i-th code from the split. With "1;3", pass 0 writes
                        ' "1" and pass 1 writes "3"; with no codes the single pass writes DBNull.
                        .Fields("CD_FORMA_PAGAMENTO").Value = ItensFrPagto(i)
                    Else
                        .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Promocao.Text) Then
                        .Fields("CD_NOME_PROMOCAO").Value = txt_Promocao.Text
                    Else
                        .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsNumeric(txtQuantidadeMinima.Text) Then
                        .Fields("NR_QUANTIDADE_MINIMA").Value = CDbl(txtQuantidadeMinima.Text)
                    Else
                        .Fields("NR_QUANTIDADE_MINIMA").Value = DBNull.Value
                    End If

                    ' The combo positions are stored as raw indexes. Localizar assigns them back
                    ' with Convert.ToInt32, so the item order in both combos must stay the same as
                    ' what is stored.
                    .Fields("X_APLICA_DESCONTO_QUANTIDADE").Value = cmbAplicarQuantidadeItens.SelectedIndex
                    .Fields("X_INTEGRACAO_PEDIDO_WEB").Value = cmb_Integracao_web.SelectedIndex

                    If IsNumeric(txt_Marca.Text) Then
                        .Fields("CD_MARCA").Value = txt_Marca.Text
                    Else
                        .Fields("CD_MARCA").Value = DBNull.Value
                    End If


                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    ' Each row is committed before the next pass calls AddNew, so a failure in a
                    ' later pass leaves the earlier rows saved.
                    .Update()
                End With
            Next

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Several rows have no single ID to show. The form is cleared, the grid reloaded, and
            ' the buttons set to mode 1, the same mode Novo uses.
            If nCount > 1 Then
                lbl_ID.Text = ""
                txt_Codigo.Text = ""
                txt_FrPagto.Text = ""
                Carrega_Grid_Itens(True, False)

                Controla_Botoes(1)
            Else
                ' A new single row gets its key from Busca_Identity. Both branches then go through
                ' Localizar, which reopens the recordset on that row so the next save edits it.
                If Not IsNumeric(lbl_ID.Text) Then
                    lbl_ID.Text = CStr(Busca_Identity("TBL_MATERIAIS_PROMOCAO"))
                    Codigo_Pesquisado = CLng(lbl_ID.Text)
                    Localizar()
                Else
                    Codigo_Pesquisado = CLng(lbl_ID.Text)
                    Localizar()
                End If
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 means open. CancelUpdate drops the unfinished row or edit; rows already
            ' written by earlier passes are kept.
            If TbMateriais_Promocao_Itens.State = 1 Then
                TbMateriais_Promocao_Itens.CancelUpdate()
            End If
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()
        Try
            ' Zero means no record was requested. Localizar resets this to zero after opening the
            ' query, so a repeated call without a new code does nothing.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Ls_Sql As String = ""

            With TbMateriais_Promocao_Itens
                ' Closes whatever is open, including the empty target Gravar may have opened, so
                ' the recordset now points at the view.
                If .State = 1 Then
                    .Close()
                End If

                ' Codigo_Pesquisado is numeric, so the formatted filter is always a plain number.
                Ls_Sql = String.Format("SELECT 0 as Selecionado, * FROM SEL_MATERIAIS_PROMOCAO WHERE CD_ID = {0}", Codigo_Pesquisado)
                .Open(Ls_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = 0
                Ls_Sql = String.Empty

                ' When no row matches, Type_Cast has already run, so the form stays in that state
                ' with mode 4 buttons.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each control is filled only when its column passes IsNumeric or IsDate, or is
                ' not DBNull, so null columns leave the values Type_Cast set.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = CStr(.Fields("CD_ID").Value)

                If IsNumeric(.Fields("CD_ID").Value) Then txt_Codigo.Text = CStr(.Fields("CD_ID").Value)
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = CStr(.Fields("CD_MATERIAL").Value)
                If IsNumeric(.Fields("VL_PROMOCIONAL").Value) Then txt_VlPromocao.Text = CStr(.Fields("VL_PROMOCIONAL").Value)
                If IsNumeric(.Fields("PR_MAXIMO_DESCONTO").Value) Then txt_PrMaximoDesconto_Produto_Promocao.Text = CStr(.Fields("PR_MAXIMO_DESCONTO").Value)
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = CStr(.Fields("PR_DESCONTO").Value)
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then Pr_Desconto = CStr(.Fields("PR_DESCONTO").Value)
                If IsNumeric(.Fields("VL_VENDA").Value) Then lbl_VlVenda.Text = CStr(.Fields("VL_VENDA").Value)
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = CStr(.Fields("CD_FORMA_PAGAMENTO").Value)
                If IsNumeric(.Fields("CD_SUBGRUPO").Value) Then txt_SubGrupo.Text = CStr(.Fields("CD_SUBGRUPO").Value)
                If IsNumeric(.Fields("CD_NOME_PROMOCAO").Value) Then txt_Promocao.Text = CStr(.Fields("CD_NOME_PROMOCAO").Value)
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = CStr(.Fields("CD_FILIAL").Value)
                If IsDate(.Fields("DT_INICIO").Value) Then txt_DtInicio.Text = CStr(.Fields("DT_INICIO").Value)
                If IsDate(.Fields("DT_FIM").Value) Then txt_DtFim.Text = CStr(.Fields("DT_FIM").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                If IsNumeric(.Fields("NR_QUANTIDADE_MINIMA").Value) Then txtQuantidadeMinima.Text = CStr(.Fields("NR_QUANTIDADE_MINIMA").Value)
                ' Unlike the guarded fields above, these are converted without a check, so a
                ' DBNull here throws into the Catch block.
                cmbAplicarQuantidadeItens.SelectedIndex = Convert.ToInt32(.Fields("X_APLICA_DESCONTO_QUANTIDADE").Value)
                cmb_Integracao_web.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = CStr(.Fields("DS_MATERIAL").Value)
                ' Appends the sale value to the product description set just above, so the label
                ' shows the description followed by "Vl. Venda:".
                If IsNumeric(.Fields("VL_VENDA").Value) Then lbl_Produto.Text = CStr(lbl_Produto.Text & "   Vl. Venda: " & .Fields("VL_VENDA").Value)
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = CStr(.Fields("DS_FORMA_PAGAMENTO").Value)
                If Not IsDBNull(.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = CStr(.Fields("DS_SUBGRUPO").Value)
                If Not IsDBNull(.Fields("DS_NOME_PROMOCAO").Value) Then lbl_Promocao.Text = CStr(.Fields("DS_NOME_PROMOCAO").Value)
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = CStr(.Fields("DS_FILIAL").Value)

                If Not IsDBNull(.Fields("CD_MARCA").Value) Then txt_Marca.Text = CStr(.Fields("CD_MARCA").Value)
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then lbl_UsuarioAt.Text = CStr(.Fields("DS_MARCA").Value)

                If IsNumeric(txt_Produto.Text) Then
                    ' The average cost is looked up with Codigo_Filial, not the branch in
                    ' txt_Filial. "Standard" formats it with thousands separators and two decimals
                    ' in the current culture.
                    lbl_Produto.Text = lbl_Produto.Text & "   CUSTO MÉDIO: " & Format(CDbl(Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)), "Standard")
                End If

            End With
            ' The grid and the mode 4 buttons are refreshed only after every field is loaded, so
            ' they reflect the found record.
            Carrega_Grid_Itens(True, False)

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is the button path. It is ignored while New is disabled. When Edit is
            ' disabled, it offers to save first, and Gravar then returns at once unless Save is
            ' enabled.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Closing the recordset makes the next Gravar open the empty target and add a row,
            ' instead of writing over the row Localizar left current.
            If Comando = 2 Then
                If TbMateriais_Promocao_Itens.State = 1 Then
                    TbMateriais_Promocao_Itens.Close()
                End If
            End If

            ' These values are captured before Type_Cast and Formata_Campos reset the controls,
            ' then written back. Consecutive entries therefore keep the same promotion, period,
            ' branch and discount.
            Cd_Promocao = txt_Promocao.Text
            Ds_Promocao = lbl_Promocao.Text
            Pr_Desconto = txt_PrDesconto.Text
            Dt_Inicial_Promocao_Nome = txt_DtInicio.Text
            Dt_Final_Promocao_Nome = txt_DtFim.Text
            Dim Cd_Filial As String = txt_Filial.Text
            Dim Ds_Filial As String = lbl_Filial.Text

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            ' The promotion and branch come back only when their codes are numeric, and each code
            ' is restored with its description label. The dates are restored as they were, even
            ' when blank.
            If IsNumeric(Cd_Promocao) Then
                txt_Promocao.Text = Cd_Promocao
                lbl_Promocao.Text = Ds_Promocao
            End If

            txt_DtInicio.Text = Dt_Inicial_Promocao_Nome
            txt_DtFim.Text = Dt_Final_Promocao_Nome
            If IsNumeric(Cd_Filial) Then
                txt_Filial.Text = Cd_Filial
                lbl_Filial.Text = Ds_Filial
            End If
            ' The discount is restored only when it is above zero. Blank text makes CDbl throw
            ' into the Catch block, after the other fields have already been restored.
            If CDbl(Pr_Desconto) > 0 Then
                txt_PrDesconto.Text = Pr_Desconto
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
